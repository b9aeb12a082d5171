' Defines the list of household view items read from the CUS_HOUSEHOLD_VW database view, together
' with the schema that maps each item property to a view column. InitializeClass records the list
' and item interfaces and resolves them through App to concrete types. InitializeSchema builds the
' schema from _ListInterface, so InitializeClass must have set that field first. Fill sets a
' filter on the two key fields and then loads. The typed Item, Add, AddNew, CreateNew and Remove
' wrappers cast between the ICustomerHouseholdView interface and the base IBusinessObject
' collection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace CustomerInfo
''' <summary>
''' Bindable and ListBindable mark the collection as usable as a data-binding list source.
''' </summary>
<Serializable(), Description("A collection of Household View objects"), Bindable(True), ListBindable(True)>
Public Class CustomerHouseholdViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList
    '<Editor Methods>
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor passes the organization and organization unit identifiers straight to the
    ''' base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' This constructor is for a list that belongs to another object, and it passes the list's name
    ''' and its owning parent to the base.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ' for serialization services
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region
#Region "Conditional compilation control properties"
#End Region
#Region "Conditional Compilation Methods"
#End Region

    ''' <summary>
    ''' The name is defaulted only when it is empty, so a name given through the Name/ParentObject
    ''' constructor is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If (Me.Name.Length = 0) Then Me.Name = "CustomerHouseholdViewList"
        Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList) 'prevents cast exception
        ' The concrete list and item types come from App's interface mapping, so they may differ
        ' from the classes in this namespace.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub 'InitializeClass

    ''' <summary>
    ''' An index outside 0 to Count-1 returns Nothing instead of throwing. For example, with 3
    ''' items, index 3 or -1 gives Nothing and index 2 gives the last item.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.Item
        Get
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerHouseholdView)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Filter.Reset clears any earlier criteria, so only the two keys set here are in place when
    ''' the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.Fill
        Filter.Reset()

        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' The integer key is added to the filter as text. For example, SubCustomerId 0 becomes
        ' "0".
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Fill()
    End Sub
    ''' <summary>
    ''' The method returns Count - 1 after adding, which is the last position. For example, if the
    ''' list held 2 items before the call, it returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows replaces the base AddNew so that callers get the item typed as
    ''' ICustomerHouseholdView.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.AddNew
        Return MyBase.AddNew()
    End Function
    ''' <summary>
    ''' The object from BaseCreateNew is flagged with IsNewObjectFlag = True before it is returned,
    ''' marking it as a new object.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdView Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.CreateNew
        Dim NewObject As IBusinessObject

        NewObject = MyBase.BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return NewObject
    End Function

    ''' <summary>
    ''' The interface reference is cast back to IBusinessObject so that the base collection's Remove
    ''' can match it.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdView) Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdViewList.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#Region "Schema Description"

    ''' <summary>
    ''' Builds one schema for the view, adds a property info for each mapped column plus a
    ''' relationship, and registers the schema in Schemas. _ListInterface is read here, so it must
    ''' already be set. If it were Nothing, reading FullName would throw.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim NewSchema As ISchema

        NewSchema = New CALNENIX.API.Core.Schema
        NewSchema.Name = (Me._ListInterface).FullName
        NewSchema.ItemCaption = "Household View"
        NewSchema.TableName = "CUS_HOUSEHOLD_VW"
        NewSchema.UsePrimarySearchGroup = "False"
        NewSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
        With NewSchema

            ' The first part of the key: its length limit comes from the CustomerIDLength runtime
            ' parameter, and the value is uppercased and padded on the left with '0'.
            Dim MasterCustomerIdInfo As New StringValuePropertyInfo
            With MasterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(MasterCustomerIdInfo)

            ' The second part of the key, held to the range 0 through 999.
            Dim SubCustomerIdInfo As New IntegerValuePropertyInfo
            With SubCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            .Add(SubCustomerIdInfo)

            Dim BeginDateInfo As New DateValuePropertyInfo
            With BeginDateInfo
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(BeginDateInfo)

            ' Unlike BeginDate, EndDate is not marked required, so a row may have no end date.
            Dim EndDateInfo As New DateValuePropertyInfo
            With EndDateInfo
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(EndDateInfo)

            ' Uses the same CUSTOMER_ID length, case and padding rules as MasterCustomerId, but
            ' has no KeyPosition, so it is not part of the item key.
            Dim CustomerHouseholdIdInfo As New StringValuePropertyInfo
            With CustomerHouseholdIdInfo
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Household Id"
                .Description = "Household Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(CustomerHouseholdIdInfo)

            Dim HouseholdNameInfo As New StringValuePropertyInfo
            With HouseholdNameInfo
                .Name = "HouseholdName"
                .ColumnName = "HOUSEHOLD_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Household Name"
                .Description = "Household Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            .Add(HouseholdNameInfo)

            Dim MKT800EmailMessageCodeInfo As New StringValuePropertyInfo
            With MKT800EmailMessageCodeInfo
                .Name = "MKT800EmailMessageCode"
                .ColumnName = "MKT800_EMAIL_MESSAGE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "MKT800EmailMessageCode"
                .Description = "This property returns the email message code from MKT800"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            .Add(MKT800EmailMessageCodeInfo)

            ' This is the only property in the schema with a DefaultValue, which is False.
            Dim HouseholdOnlyFlagInfo As New BooleanValuePropertyInfo
            With HouseholdOnlyFlagInfo
                .Name = "HouseholdOnlyFlag"
                .ColumnName = "HOUSEHOLD_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.AllTypes
                .Caption = "Household Only Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            .Add(HouseholdOnlyFlagInfo)

            ' Typed as AppCode, this property carries Type and Subsystem parameters that name the
            ' code list its values belong to.
            Dim HouseholdRoleCodeInfo As New CodePropertyInfo
            With HouseholdRoleCodeInfo
                .Name = "HouseholdRoleCode"
                .ColumnName = "HOUSEHOLD_ROLE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codes
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Household Role"
                .Description = "Household Role"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                .Parameters.Add(New CodeParameter("Type", "HOUSEHOLD_MEMBER_ROLE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            .Add(HouseholdRoleCodeInfo)

            ' Built the same way as HouseholdRoleCode, but its Type parameter is HOUSEHOLD_CLASS.
            Dim HouseholdClassCodeInfo As New CodePropertyInfo
            With HouseholdClassCodeInfo
                .Name = "HouseholdClassCode"
                .ColumnName = "HOUSEHOLD_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codes
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Household Class"
                .Description = "Household Class"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                .Parameters.Add(New CodeParameter("Type", "HOUSEHOLD_CLASS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            .Add(HouseholdClassCodeInfo)

            ' A relationship to ICustomers rather than a column, so it has no ColumnName. At most
            ' one customer matches, joined on MasterCustomerId and SubCustomerId, and both pairs
            ' are flagged InitialLoadAsCriteria.
            Dim CustomersInfo As New ListPropertyInfo
            With CustomersInfo
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Relationship
                .Caption = "Customers"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.InitialLoadAsCriteria))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.InitialLoadAsCriteria))
                .Relationship.RelationshipType = RelationshipTypeEnum.DirectoryAssistance
                .AccessModifier = AccessModifiers.Public
            End With
            .Add(CustomersInfo)


        End With
        ' The schema takes effect only once it is added here, after all of its properties are in
        ' place.
        Schemas.Add(NewSchema)
    End Sub

    ''' <summary>
    ''' Uses reflection to look for a public shared PropertyDescriptors on the mapped item type,
    ''' with FlattenHierarchy so that one declared on a base class is found too. Invoke gets Nothing
    ''' as the target because the method is shared, and Nothing as the arguments because it takes
    ''' none. If no such method exists, the default TypeDescriptor properties of the type are
    ''' returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim T As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdView))

        Dim RetVal As System.Reflection.MethodInfo = _
               T.GetMethod("PropertyDescriptors", _
                  Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If RetVal Is Nothing Then
            Return TypeDescriptor.GetProperties(T)
        Else
            Return CType(RetVal.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
