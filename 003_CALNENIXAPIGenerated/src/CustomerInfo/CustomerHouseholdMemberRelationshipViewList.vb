' Holds a typed, bindable list of household member relationship rows read from the
' CUS_HH_MEMBER_RELATIONSHIP_VW database view, built on BusinessObjectCollection. InitializeClass
' sets the list's name and namespace, and maps the list and item interfaces to concrete API types
' through App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface, so it depends on
' InitializeClass having set that field first. InitializeSchema describes every column of the view
' and registers the schema in Schemas. Fill narrows the base filter to one relationship id and
' hands loading to the base Fill. The Item, Add, AddNew, CreateNew and Remove members wrap their
' base versions and cast to the item interface, so callers never handle untyped business objects.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports System.Linq

Namespace CustomerInfo

    ''' <summary>
    ''' The serialization constructor further down goes with Serializable, and the ListBindable and
    ''' Bindable attributes from System.ComponentModel mark the list for designer and data-binding
    ''' use.
    ''' </summary>
    <Serializable()> _
       <ListBindable(True)> _
       <Bindable(True)> _
       <Description("A collection of Customer Household Member Relationship View objects")> _
       Public Class CustomerHouseholdMemberRelationshipViewList
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList


#Region "Constructors"

        ''' <summary>
        ''' Has no body of its own, so only the base class's parameterless constructor runs.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit ids straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes a name and owning business object to the base. InitializeClass replaces the name
        ''' only when it is empty, so a name given here is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Has the standard deserialization constructor signature, and rebuilds the list from
        ''' serialized data through the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Class Initialization"

        ''' <summary>
        ''' Name is given a default only when it is empty, so a name that is already set is not
        ''' overwritten.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Me.Name = "CustomerHouseholdMemberRelationshipViewList"
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList)
            ' Resolving the interface through App, instead of naming a class, lets the registered
            ' concrete type decide what list type is used. The item type on the next lines is
            ' resolved the same way.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.CustomerInfo.ICustomerHouseholdMemberRelationshipView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "Item"

        ''' <summary>
        ''' Shadows hides the base indexer so callers get the typed item interface. An index out of
        ''' range returns Nothing instead of throwing: with 3 items, index 3 or -1 yields Nothing,
        ''' while 0 to 2 return items.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView
            Get
                ' Both bounds are checked before touching the base indexer, so the base never sees
                ' an invalid index from here.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region "Fill Methods"

        ''' <summary>
        ''' Loads only the rows for one relationship id. CustomerRelationshipId is the single key
        ''' column (KeyPosition 1) in the schema below.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerRelationshipId As String)
            ' Reset clears conditions left by earlier calls, so repeated Fill calls do not pile up
            ' filters and shrink the result.
            Filter.Reset()
            Filter.Add("CustomerRelationshipId", CustomerRelationshipId)
            ' The parameterless base Fill does the actual load, using the filter just built.
            Fill()
        End Sub
#End Region

#Region "List Management"

        ''' <summary>
        ''' Add a existing CustomerHouseholdMemberRelationshipView to the list.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList.Add
            ' The returned index is Count - 1, the last position after the add: on a list of 2
            ' items the new count is 3 and the method returns 2.
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Create a new CustomerHouseholdMemberRelationshipView item in the list.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList.AddNew
            ' Only casts the base AddNew result to the item interface. Creation and insertion stay
            ' with the base class.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView)
        End Function

        ''' <summary>
        ''' Create a new CustomerHouseholdMemberRelationshipView item instance.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList.CreateNew
            ' Gets a fresh instance from the base and sets IsNewObjectFlag to True before
            ' returning it, so the object is flagged as new rather than loaded.
            Dim NewItem As IBusinessObject = MyBase.BaseCreateNew
            NewItem.IsNewObjectFlag = True
            Return DirectCast(NewItem, CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView)
        End Function

        ''' <summary>
        ''' Remove the given CustomerHouseholdMemberRelationshipView object from the list.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipView) Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList.Remove
            ' Delegates to the base Remove. The typed parameter only limits what callers can pass
            ' in.
            MyBase.Remove(Item)
        End Sub


#End Region

#Region "Schema Initialization"

        ''' <summary>
        ''' Builds one schema that maps each item property to a column of the view. The column set
        ''' and constraints here decide what Fill reads and how values are checked.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            'Property info for each property is generated into this collection
            Dim Schema As ISchema = New Schema()
            ' Naming the schema after the list interface's full name ties it to the _ListInterface
            ' set in InitializeClass, and that field must already be set or this line fails.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Household Member Relationship View"
            Schema.TableName = "CUS_HH_MEMBER_RELATIONSHIP_VW"
            ' CBool("False") evaluates to False, so the primary search group is off for this list.
            Schema.UsePrimarySearchGroup = CBool("False")

            ' The source is declared as a database view, not a table.
            Schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.View

            ' Sets up the household id. Its maximum length comes from the runtime CustomerIDLength
            ' parameter, not a fixed number, and it is uppercased and left-padded with the
            ' character 0 under the CUSTOMER_ID type reference.
            Dim pCustomerHouseholdId As New StringValuePropertyInfo
            With pCustomerHouseholdId
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pCustomerHouseholdId)
            ' Sets up the member id as a required numeric id with a fixed maximum of 9 characters,
            ' with no padding or capitalization rules, unlike the customer ids.
            Dim pCustomerHouseholdMemberId As New StringValuePropertyInfo
            With pCustomerHouseholdMemberId
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 9
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pCustomerHouseholdMemberId)
            ' Sets up the master customer id with the same length, uppercase and zero-padding
            ' settings as the household id, since both use the CUSTOMER_ID type reference.
            Dim pMasterCustomerId As New StringValuePropertyInfo
            With pMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pMasterCustomerId)
            ' Sets up the sub customer id, capped at 5 characters under SUB_SEQUENCE, with no
            ' padding settings.
            Dim pSubCustomerId As New StringValuePropertyInfo
            With pSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 5
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pSubCustomerId)
            ' Sets up the name column as optional (IsRequired is never set) with an 80 character
            ' limit under FULL_NAME.
            Dim pLastFirstName As New StringValuePropertyInfo
            With pLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pLastFirstName)
            ' This is the only property in the schema with a KeyPosition, so
            ' CustomerRelationshipId alone identifies a row, and Fill filters on it.
            Dim pCustomerRelationshipId As New StringValuePropertyInfo
            With pCustomerRelationshipId
                .Name = "CustomerRelationshipId"
                .ColumnName = "CUS_RELATIONSHIP_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Relationship Id"
                .Description = "Customer Relationship Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 9
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pCustomerRelationshipId)
            Dim pRelationshipTypeDescription As New StringValuePropertyInfo
            With pRelationshipTypeDescription
                .Name = "RelationshipTypeDescription"
                .ColumnName = "RELATIONSHIP_TYPE_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Relationship Type Description"
                .Description = "Relationship Type Description"
                .IsValueType = True
                ' Uses 8000 as the limit for a varchar description, far above the 50 allowed for
                ' the code descriptions below.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "varchar"
            End With
            Schema.Add(pRelationshipTypeDescription)
            ' Sets up the relationship code description as required, capped at 50 characters.
            Dim pRelationshipCodeDescription As New StringValuePropertyInfo
            With pRelationshipCodeDescription
                .Name = "RelationshipCodeDescription"
                .ColumnName = "RELATIONSHIP_CODE_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Relationship Code Description"
                .Description = "Relationship Code Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(pRelationshipCodeDescription)
            ' Sets up the reciprocal code description as required, with the same 50 character
            ' limit as the relationship code description.
            Dim pReciprocalCodeDescription As New StringValuePropertyInfo
            With pReciprocalCodeDescription
                .Name = "ReciprocalCodeDescription"
                .ColumnName = "RECIPROCAL_CODE_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Reciprocal Code Description"
                .Description = "Reciprocal Code Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(pReciprocalCodeDescription)
            ' Sets up the related party's name as optional, with the same 80 character FULL_NAME
            ' shape as LastFirstName.
            Dim pRelatedName As New StringValuePropertyInfo
            With pRelatedName
                .Name = "RelatedName"
                .ColumnName = "RELATED_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Related Name"
                .Description = "Related Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pRelatedName)
            ' BeginDate is required, and its default is taken from Date.Today once, while this
            ' schema is built. A long-running process therefore keeps the date from schema
            ' creation, not the day a row is made.
            Dim pBeginDate As New DateValuePropertyInfo
            With pBeginDate
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(pBeginDate)
            ' EndDate is optional and has no default, so an open-ended relationship can leave it
            ' unset.
            Dim pEndDate As New DateValuePropertyInfo
            With pEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(pEndDate)
            ' ActiveFlag is a Boolean tied to the YES_NO type reference and is not marked
            ' required.
            Dim pActiveFlag As New BooleanValuePropertyInfo
            With pActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pActiveFlag)
            ' Sets up the relationship code with no MaxLength and no IsRequired, unlike the
            ' description columns above.
            Dim pRelationshipCode As New StringValuePropertyInfo
            With pRelationshipCode
                .Name = "RelationshipCode"
                .ColumnName = "RELATIONSHIP_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "RelationshipCode"
                .Description = "This property gives the Relationship Code"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "varchar"
            End With
            Schema.Add(pRelationshipCode)
            ' Sets up the reciprocal code with the same optional, unlimited-length settings as
            ' RelationshipCode.
            Dim pReciprocalCode As New StringValuePropertyInfo
            With pReciprocalCode
                .Name = "ReciprocalCode"
                .ColumnName = "RECIPROCAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Reciprocal Code"
                .Description = "This property gives the Reciprocal Code"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "varchar"
            End With
            Schema.Add(pReciprocalCode)
            ' RelationshipType is the only business-object property in the schema. Its type is the
            ' CustomerRelationshipTypeList code list, not a plain value, and it has no length or
            ' required setting.
            Dim pRelationshipType As New CodePropertyInfo
            With pRelationshipType
                .Name = "RelationshipType"
                .ColumnName = "RELATIONSHIP_TYPE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.BusinessObjectProperty
                .Type = GetType(API.Core.CustomerRelationshipTypeList)
                .Caption = "Relationship Type"
                .Description = "This property gives a list of Relationship Types"
                .AccessModifier = AccessModifiers.Protected
            End With
            Schema.Add(pRelationshipType)
            'Register the schema for this BO
            Schemas.Add(Schema)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Gets the API descriptors for this type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type from its interface, the same way InitializeClass
            ' does, so the descriptors match the type the list actually holds.
            Dim ObjectType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerHouseholdMemberRelationshipView))
            ' FlattenHierarchy together with Static and Public also finds a public shared
            ' PropertyDescriptors method inherited from a base class of the item type.
            Dim staticPropertyDescriptors = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            ' When the item type has no such method, falls back to the standard component-model
            ' property list for that type.
            If staticPropertyDescriptors Is Nothing Then Return TypeDescriptor.GetProperties(ObjectType)
            ' Invokes with a Nothing target because the method is shared, and passes no arguments,
            ' then casts the result to a PropertyDescriptorCollection.
            Return CType(staticPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class
End Namespace
