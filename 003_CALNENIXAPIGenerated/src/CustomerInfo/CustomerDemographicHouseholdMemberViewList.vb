' Provides a typed, serializable collection of read-only household-member view records for one
' customer demographic, built on BusinessObjectCollection. InitializeClass sets the list name and
' namespace, then maps the list and item interfaces to concrete API types through
' App.GetAPITypeForInterface. InitializeSchema describes each column of the
' CUS_DEMOGRAPHIC_HH_MEMBER_VW view and adds that schema to Schemas. Fill(CustomerDemographicId)
' replaces the Filter with a single criterion and then runs the parameterless Fill. The typed Add,
' AddNew, CreateNew, Remove and Item members cast between IBusinessObject and the item interface,
' and the shared PropertyDescriptors method resolves the item type the same way.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo
    ''' <summary>
    ''' The Serializable attribute works with the SerializationInfo constructor below, and the two
    ''' bindability attributes expose the list to component data binding.
    ''' </summary>
    <Serializable> _
    <Description("A collection of Customer Demographic Household Member View objects")> _
    <ListBindable(True), Bindable(True)> _
    Public Class CustomerDemographicHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList

#Region "Constructors"

        ''' <summary>
        ''' Instantiates a new instance of 'CustomerDemographicHouseholdMemberViewList' as new, empty list.
        ''' </summary>
        Public Sub New()
            ' Creates an empty list with no organization, parent or name, so InitializeClass
            ' supplies the default name.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of 'CustomerDemographicHouseholdMemberViewList' with given Organization and Org Unit Id
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Scopes the list to an organization and organization unit by passing both identifiers
            ' to the base class unchanged.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of 'CustomerDemographicHouseholdMemberViewList' with a parent object and name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Links the list to a parent business object under the given name; InitializeClass
            ' keeps a non-empty Name instead of overwriting it.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor needed because the class is Serializable; it passes the
        ''' stored state straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'Constructors

#Region "Class Initialization"

#Region "Member Variables"

#End Region 'Member Variables

        ''' <summary>
        ''' Initializes the Class specific information and set-up for the Schema
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            'Class Information 
            If Name.Length = 0 Then Name = "CustomerDemographicHouseholdMemberViewList"
            ' The default name on the previous line is applied only when Name is empty, so a name
            ' that is already set survives initialization.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList)
            ' The concrete list type is looked up at run time from the interface, so _ListType
            ' depends on what App has registered for that interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)
            ' _ItemType is resolved from the item interface in the same way, and
            ' PropertyDescriptors repeats this lookup independently.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region 'Class Initialization

        ''' <summary>
        ''' Retrieves the CustomerDemographicHouseholdMemberView at position 'nIndex' in the collection, indexed from 0.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView
            Get
                ' An index outside 0 to Items.Count - 1 returns Nothing instead of raising an
                ' error. With three items, 0 to 2 return elements, while 3 or -1 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast raises an InvalidCastException if a stored element does not
                    ' implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)
                Else : Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Load a collection of Customer Demographic Household Member View based on the given Customer Demographic Id parameters
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerDemographicId As Long)
            ' Clears any earlier criteria so that only the demographic id applies. Without this
            ' step, filters left over from a previous Fill would be combined with the new one.
            Filter.Reset()

            ' The filter key matches the schema property name CustomerDemographicId, and the value
            ' is passed as text. For example, 1234 is added as "1234".
            Filter.Add("CustomerDemographicId", CStr(CustomerDemographicId))

            ' Runs the base load using the filter that was just built.
            Fill()
        End Sub

#Region "Public Methods"

        ''' <summary>
        ''' Adds CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView Item to the list
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList.Add
            ' The return value assumes the new item sits in the last position. A list that held
            ' two items before the call returns index 2.
            Call MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView to the list
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList.AddNew
            ' Casts the object returned by the base AddNew to the item interface. A cast failure
            ' raises an error rather than returning Nothing.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Creates a new instance of the 'CustomerDemographicHouseholdMemberView'
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList.CreateNew
            Dim newItem As IBusinessObject
            ' BaseCreateNew builds the item, and this method never calls Add, so the new object is
            ' not in this list until the caller adds it.
            newItem = BaseCreateNew()

            ' Marks the object as new so that later processing can treat it as unsaved.
            newItem.IsNewObjectFlag = True
            Return DirectCast(newItem, CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Removes CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView Item from the list based on a matching Id
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView) Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList.Remove
            ' Passes the item to the base Remove after casting it to IBusinessObject.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region

        ''' <summary>
        ''' Initializes the Schema associated with this class.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema
            ' A fresh Schema is built on each call and added to Schemas at the end of this method.
            Schema = New CALNENIX.API.Core.Schema

            'Schema Information
            Schema.Name = _ListInterface.FullName
            ' The schema is named after the full name of the list interface rather than the Name
            ' property.
            Schema.ItemCaption = "Customer Demographic Household Member View"

            Schema.TableName = "CUS_DEMOGRAPHIC_HH_MEMBER_VW"
            ' This setting takes the string "False", not a Boolean.
            Schema.UsePrimarySearchGroup = "False"
            ' The source is a database view, which matches every property below being marked
            ' ReadOnly.
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            ' Individual Property Information
            Dim prpCustomerHouseholdMemberId As New LongValuePropertyInfo
            ' Required long identifier of the household member row, read from CUS_HH_MEMBER_ID.
            With prpCustomerHouseholdMemberId
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(prpCustomerHouseholdMemberId)

            Dim prpCustomerHouseholdId As New StringValuePropertyInfo
            With prpCustomerHouseholdId
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from a runtime parameter, so the accepted length of
                ' this id depends on application configuration. The value is left-padded with "0"
                ' and has no prefix.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.FirstWordOnly
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(prpCustomerHouseholdId)

            Dim prpLastFirstName As New StringValuePropertyInfo
            With prpLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Household Member"
                .Description = "Last First Name"
                .IsValueType = True
                ' Fixed limit of 80 characters, unlike the customer ids, whose limit comes from
                ' configuration.
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(prpLastFirstName)

            Dim prpMasterCustomerId As New StringValuePropertyInfo
            With prpMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Uses the same length, capitalization and zero left-padding rules as
                ' CustomerHouseholdId, and both share the CUSTOMER_ID type reference.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.FirstWordOnly
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(prpMasterCustomerId)

            ' Integer sub-sequence that goes with MasterCustomerId. It is required, but no range
            ' is set.
            Dim prpSubCustomerId As New IntegerValuePropertyInfo
            With prpSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(prpSubCustomerId)

            ' A generic user date column whose caption presents it as a begin date; UserD2 below
            ' is captioned as the end date.
            Dim prpUserD1 As New DateValuePropertyInfo
            With prpUserD1
                .Name = "UserD1"
                .ColumnName = "USER_D1"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Begin Date"
                .Description = "User D1"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(prpUserD1)

            Dim prpUserD2 As New DateValuePropertyInfo
            With prpUserD2
                .Name = "UserD2"
                .ColumnName = "USER_D2"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "End Date"
                .Description = "User D2"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(prpUserD2)

            Dim prpUserN1 As New DecimalValuePropertyInfo
            With prpUserN1
                .Name = "UserN1"
                .ColumnName = "USER_N1"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Number"
                .Description = "User N1"
                .IsValueType = True
                ' The range is plus or minus twelve nines, so 999999999999 is allowed and
                ' 1000000000000 is out of range.
                .MinValue = -999999999999D
                .MaxValue = 999999999999D
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            Schema.Add(prpUserN1)

            Dim prpComments As New StringValuePropertyInfo
            With prpComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                ' Comments can hold up to 2000 characters.
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(prpComments)

            Dim prpCustomerDemographicId As New LongValuePropertyInfo
            With prpCustomerDemographicId
                .Name = "CustomerDemographicId"
                .ColumnName = "CUS_DEMOGRAPHIC_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataStore
                .Caption = "Demographic ID"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                ' This is the only property with a KeyPosition, so CustomerDemographicId is the
                ' single declared key. Fill filters on the same property.
                .KeyPosition = 1
                ' The id must be between 0 and 999999999999; this is the only numeric property
                ' besides UserN1 with a range.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(prpCustomerDemographicId)

            Dim prpDemographicCode As New CodePropertyInfo
            With prpDemographicCode
                .Name = "DemographicCode"
                .ColumnName = "DEMOGRAPHIC_CODE"
                .IsValueType = True
                ' Code properties use the AppCode property type. The Type and Subsystem parameters
                ' below select DEMOGRAPHIC codes of the CUS subsystem.
                .PropertyType = Enumerations.PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Demographic"
                .Description = "Demographic"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            Schema.Add(prpDemographicCode)

            Dim prpDemographicSubcode As New CodePropertyInfo
            With prpDemographicSubcode
                .Name = "DemographicSubcode"
                .ColumnName = "DEMOGRAPHIC_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.AppCode
                ' This property is typed as AppSubcode, unlike DemographicCode, which is typed as
                ' AppCode.
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Demographic"
                .Description = "Demographic Subcode"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC_SUBCODE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                ' This parameter is the only one with True as its third argument. It names the
                ' DEMOGRAPHIC_CODE column, which links subcode lookup to the DemographicCode
                ' value.
                .Parameters.Add(New CodeParameter("Code", "DEMOGRAPHIC_CODE", True))
            End With
            Schema.Add(prpDemographicSubcode)

            ' Registers the finished schema with the collection.
            Schemas.Add(Schema)
        End Sub

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type from the interface, as InitializeClass does, without
            ' needing an instance of the list.
            Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView))
            Dim pmi As Reflection.MethodInfo
            ' FlattenHierarchy lets a public static PropertyDescriptors method inherited from a
            ' base class of the item type be found as well.
            pmi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If pmi Is Nothing Then
                ' If the item type has no such method, the standard TypeDescriptor properties of
                ' the concrete type are returned.
                Return TypeDescriptor.GetProperties(t)
            End If
            ' The method is static and takes no arguments, so it is invoked with Nothing for both
            ' the target and the arguments, and its result is cast to the descriptor collection.
            Return CType(pmi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function
    End Class

End Namespace
