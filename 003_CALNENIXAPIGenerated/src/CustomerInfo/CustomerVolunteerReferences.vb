' Defines a serializable, data-bindable typed collection of customer volunteer reference items on
' top of BusinessObjectCollection. InitializeClass gives the collection a default name and
' namespace. It also maps the list and item interfaces to concrete types at run time through App.
' InitializeSchema then describes the backing table, its columns, the single key, value limits,
' code lookups and two related lists, and registers the result in Schemas. The typed members Item,
' Add, AddNew, CreateNew and Remove delegate to the base collection and cast to or from
' ICustomerVolunteerReference. Fill by id loads through the shared Filter, which it resets before
' adding its one criterion.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable lets instances go through runtime serialization, and the two bindable
    ''' attributes let a whole collection be used as a data-binding list source.
    ''' </summary>
    <Serializable()>
    <ComponentModel.Description("A collection of Customer Volunteer Reference objects")>
    <ComponentModel.Bindable(True)>
    <ComponentModel.ListBindable(True)>
    Public Class CustomerVolunteerReferences
        Inherits BusinessObjectCollection
        Implements ICustomerVolunteerReferences

        ''' <summary>
        ''' Deserialization constructor: it passes the SerializationInfo and StreamingContext
        ''' straight to the base, so any state restored comes from BusinessObjectCollection.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Plain constructor with no organization scope, name or parent; everything else comes from
        ''' the base constructor and the initialize overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit by passing both
        ''' identifiers to the base constructor unchanged.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named member of a parent business object; because
        ''' InitializeClass only fills in a name when it is empty, the name given here is kept.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Sets the identity and type mapping that the rest of the class reads, including
        ''' _ListInterface, which InitializeSchema uses for the schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a name set by a constructor
            ' is not overwritten.
            If Me.Name.Length = 0 Then
                'Insure we always have a name to reference
                Me.Name = "CustomerVolunteerReferences"
            End If
            ' Marks which namespace enumeration value this collection belongs to.
            CALNENIXNamespace = NamespaceEnum.CustomerInfo

            ' The interfaces are resolved to implementing types at run time through
            ' App.GetAPITypeForInterface, so this class never names a concrete item or list class
            ' directly.
            _ListInterface = GetType(ICustomerVolunteerReferences)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerVolunteerReference)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that returns Nothing instead of throwing for an out-of-range index; with
        ''' three items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerVolunteerReference
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer returns a general object, so it is cast to the item
                    ' interface; an item that does not implement it would raise an
                    ' InvalidCastException.
                    Item = CType(MyBase.Item(nIndex), ICustomerVolunteerReference)
                Else
                    Item = Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection for one reference id by narrowing the shared Filter and then
        ''' calling the parameterless Fill, which reads that Filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerVolunteerReferenceId As Long)

            ' Resetting first stops earlier criteria from combining with the new id; the filter is
            ' left holding only this id after the call.
            Filter.Reset()
            ' The id is passed as text, so 42 becomes "42" under the property name
            ' CustomerVolunteerReferenceId declared in the schema.
            Filter.Add("CustomerVolunteerReferenceId", CStr(CustomerVolunteerReferenceId))

            Fill()

        End Sub

        ''' <summary>
        ''' Adds an existing item and returns its position, computed as Count - 1 after the add;
        ''' with two items already present the result is 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As ICustomerVolunteerReference) As Integer Implements ICustomerVolunteerReferences.Add

            MyBase.Add(Item)
            Add = Count - 1

        End Function

        ''' <summary>
        ''' Delegates creation and insertion to the base AddNew and casts the result to the typed
        ''' interface for callers.
        ''' </summary>
        Public Overloads Function AddNew() As ICustomerVolunteerReference Implements ICustomerVolunteerReferences.AddNew

            AddNew = CType(MyBase.AddNew(), ICustomerVolunteerReference)

        End Function

        ''' <summary>
        ''' Builds a new item through BaseCreateNew and sets its IsNewObjectFlag to True before
        ''' handing it back as the item interface.
        ''' </summary>
        Public Overloads Function CreateNew() As ICustomerVolunteerReference Implements ICustomerVolunteerReferences.CreateNew
            Dim objNew As IBusinessObject
            objNew = MyBase.BaseCreateNew()
            objNew.IsNewObjectFlag = True
            ' CType raises an InvalidCastException if the created object does not implement
            ' ICustomerVolunteerReference.
            Return CType(objNew, ICustomerVolunteerReference)
        End Function

        ''' <summary>
        ''' Typed wrapper that removes the given item through the base collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As ICustomerVolunteerReference) Implements ICustomerVolunteerReferences.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one schema for the table and adds each property description to it in turn; the
        ''' order of the Add calls is the order the properties are listed in the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            '---------------------------------------------------------------------------------------
            Dim sch As ISchema = New Schema
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass when this runs.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Customer Volunteer Reference"
            sch.TableName = "CUS_VOLUNTEER_REFERENCE"
            sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' This is the only property with a KeyPosition, so the reference id alone forms the
            ' key; it is auto-numbered, with the number generated up front, and limited to twelve
            ' digits either side of zero.
            Dim pCustomerVolunteerReferenceId As New LongValuePropertyInfo
            With pCustomerVolunteerReferenceId
                .Name = "CustomerVolunteerReferenceId"
                .ColumnName = "CUS_VOLUNTEER_REFERENCE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Volunteer Reference Id"
                .Description = "This value property displays the Customer Volunteer Reference ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pCustomerVolunteerReferenceId)

            ' The organization and organization unit ids are required, at most 8 characters, and
            ' upper-cased by their capitalization rule.
            Dim pOrganizationId As New StringValuePropertyInfo
            With pOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            CType(sch, IPropertyInfoList).Add(pOrganizationId)

            Dim pOrganizationUnitId As New StringValuePropertyInfo
            With pOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            CType(sch, IPropertyInfoList).Add(pOrganizationUnitId)

            ' The master customer id length comes from the runtime parameter CustomerIDLength
            ' rather than a fixed number; with left zero padding, a length of 8 would turn "123"
            ' into "00000123".
            Dim pMasterCustomerId As New StringValuePropertyInfo
            With pMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Master Customer Id"
                .Description = "This value property displays the master cutomer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.PrefixLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pMasterCustomerId)

            ' Sub customer id is required, defaults to 0 and is limited to -999 through 999.
            Dim pSubCustomerId As New IntegerValuePropertyInfo
            With pSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(sch, IPropertyInfoList).Add(pSubCustomerId)

            ' The referenced customer's ids are not required and are read-only on update; together
            ' with the reference sub customer id, they are the values the ReferenceCustomerInfo
            ' relationship matches on.
            Dim pReferenceMasterCustomerId As New StringValuePropertyInfo
            With pReferenceMasterCustomerId
                .Name = "ReferenceMasterCustomerId"
                .ColumnName = "REFERENCE_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Master Customer Id"
                .Description = "This value property displays the reference master customer ID."
                .IsValueType = True
                ' Setting OnUpdate only leaves the value writable when a record is first created
                ' but not on later updates.
                .IsReadOnly.OnUpdate = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.PrefixLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceMasterCustomerId)

            Dim pReferenceSubCustomerId As New IntegerValuePropertyInfo
            With pReferenceSubCustomerId
                .Name = "ReferenceSubCustomerId"
                .ColumnName = "REFERENCE_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Sub Customer Id"
                .Description = "This value property displays the reference sub customer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceSubCustomerId)

            ' The label name is the only required descriptive text for a reference and is capped
            ' at 80 characters.
            Dim pReferenceLabelName As New StringValuePropertyInfo
            With pReferenceLabelName
                .Name = "ReferenceLabelName"
                .ColumnName = "REFERENCE_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Label Name"
                .Description = "This value property displays the reference label name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceLabelName)

            ' Phone and email are optional; phone allows up to 25 characters.
            Dim pReferencePrimaryPhone As New StringValuePropertyInfo
            With pReferencePrimaryPhone
                .Name = "ReferencePrimaryPhone"
                .ColumnName = "REFERENCE_PRIMARY_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Primary Phone"
                .Description = "This value property displays the reference primary phone number."
                .IsValueType = True
                .MaxLength = 25
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PHONE_NUMBER"
            End With
            CType(sch, IPropertyInfoList).Add(pReferencePrimaryPhone)

            Dim pReferencePrimaryEmailAddress As New StringValuePropertyInfo
            With pReferencePrimaryEmailAddress
                .Name = "ReferencePrimaryEmailAddress"
                .ColumnName = "REFERENCE_PRIMARY_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Primary Email"
                .Description = "This value property displays the reference primary e-mail address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            CType(sch, IPropertyInfoList).Add(pReferencePrimaryEmailAddress)

            ' Optional free text up to 255 characters.
            Dim pComments As New StringValuePropertyInfo
            With pComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            CType(sch, IPropertyInfoList).Add(pComments)

            ' The AddedBy, AddedOn, ChangedBy and ChangedOn properties are audit columns; both
            ' user columns are required, upper-cased and at most 20 characters.
            Dim pAddedBy As New StringValuePropertyInfo
            With pAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pAddedBy)

            Dim pAddedOn As New DateValuePropertyInfo
            With pAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' The default is taken from Today when InitializeSchema runs, so it is the date
                ' the schema was built, not the date an individual record is created.
                .DefaultValue = System.DateTime.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(sch, IPropertyInfoList).Add(pAddedOn)

            Dim pChangedBy As New StringValuePropertyInfo
            With pChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pChangedBy)

            ' Unlike ChangedBy, ChangedOn is not marked required.
            Dim pChangedOn As New DateValuePropertyInfo
            With pChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(sch, IPropertyInfoList).Add(pChangedOn)

            ' Required version counter that defaults to 0 and uses the same twelve-digit range as
            ' the key.
            Dim pConcurrencyId As New LongValuePropertyInfo
            With pConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pConcurrencyId)

            ' The received, contact and status dates carry no required flag or default, so each
            ' may be left empty.
            Dim pReferenceReceivedDate As New DateValuePropertyInfo
            With pReferenceReceivedDate
                .Name = "ReferenceReceivedDate"
                .ColumnName = "REFERENCE_RECEIVED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Received Date"
                .Description = "This value property displays reference received date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceReceivedDate)

            Dim pReferenceContactDate As New DateValuePropertyInfo
            With pReferenceContactDate
                .Name = "ReferenceContactDate"
                .ColumnName = "REFERENCE_CONTACT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Contact Date"
                .Description = "Displays the date on which reference is contacted"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceContactDate)

            Dim pReferenceStatusDate As New DateValuePropertyInfo
            With pReferenceStatusDate
                .Name = "ReferenceStatusDate"
                .ColumnName = "REFERENCE_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Reference Status Date"
                .Description = "This value property displays the Status Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceStatusDate)

            ' Optional user id of the assignee, upper-cased and capped at 20; the AssignedUserInfo
            ' relationship matches this value to the user's UserId.
            Dim pAssignedToUserId As New StringValuePropertyInfo
            With pAssignedToUserId
                .Name = "AssignedToUserId"
                .ColumnName = "ASSIGNED_TO_USER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Assigned To:"
                .Description = "This value property displays the user id of the user to whome this reference is assigned."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            CType(sch, IPropertyInfoList).Add(pAssignedToUserId)

            ' Code values are typed as AppCode and tied to a code list by two parameters, a
            ' subsystem and a type; the contact method and status lists share the subsystem "VOL"
            ' and differ only in type.
            Dim pContactMethodCode As New CodePropertyInfo
            With pContactMethodCode
                .Name = "ContactMethodCode"
                .ColumnName = "CONTACT_METHOD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Contact Method"
                .Description = "This code property displays the contact method code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
                .Parameters.Add(New CodeParameter("Type", "CONTACT_METHOD", False))
            End With
            CType(sch, IPropertyInfoList).Add(pContactMethodCode)

            Dim pReferenceStatusCode As New CodePropertyInfo
            With pReferenceStatusCode
                .Name = "ReferenceStatusCode"
                .ColumnName = "REFERENCE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Reference Status"
                .Description = "This code property displays reference status."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SubSystem", "VOL", False))
                .Parameters.Add(New CodeParameter("Type", "REFERENCE_STATUS", False))
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceStatusCode)

            ' A related-list property with no column of its own: it exposes at most one ICustomer,
            ' found by matching this record's reference ids to the customer's ids.
            Dim pReferenceCustomerInfo As New ListPropertyInfo
            With pReferenceCustomerInfo
                .Name = "ReferenceCustomerInfo"
                .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ReferenceCustomer"
                .Description = "This list property displays the list of customer references."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair maps a property on this record to one on the related customer, and
                ' values flow from parent to child; both pairs are needed to identify a customer
                ' by master and sub id.
                .Relationship.Add(New RelationshipPair("ReferenceMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("ReferenceSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.Public
            End With
            CType(sch, IPropertyInfoList).Add(pReferenceCustomerInfo)

            ' Links the assignee id to at most one security user through a single UserId pair,
            ' also propagated from parent to child.
            Dim pAssignedUserInfo As New ListPropertyInfo
            With pAssignedUserInfo
                .Name = "AssignedUserInfo"
                .Type = GetType(Global.CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Assigned User Info"
                .Description = "This list property displays assigned user"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("AssignedToUserId", "UserId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.Public
            End With
            CType(sch, IPropertyInfoList).Add(pAssignedUserInfo)

            ' The finished schema is registered only after every property has been added to it.
            Schemas.Add(sch)

        End Sub

        ''' <summary>
        ''' Shared, so property descriptors can be obtained without an instance; it looks for a
        ''' public static PropertyDescriptors on the resolved item type, including inherited static
        ''' members through FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(ICustomerVolunteerReference))
            Dim mi As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' When the item type has no such method, the standard TypeDescriptor reflection
                ' over the item type is used instead.
                Return TypeDescriptor.GetProperties(ItemType)
            Else
                ' Invoke gets Nothing as the target because the method is static, and Nothing as
                ' the argument list because it takes no parameters.
                Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
