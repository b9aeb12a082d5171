' Defines the bindable collection of customer roles household member view items, along with the
' metadata that maps each item property to a column of the CUS_ROLES_HH_MEMBER_VW database view.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App. InitializeSchema then builds the schema from _ListInterface, so it relies on
' InitializeClass having run first. Fill narrows the load to one CustomerConstituentRoleId through
' the shared Filter before calling the parameterless Fill. The typed Item, Add, AddNew, CreateNew
' and Remove wrap base members with casts to the item interface.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Global.System.Serializable(), _
 Bindable(True), _
 ListBindable(True), _
 Global.System.ComponentModel.Description("A collection of Customer Roles Household Member View objects")> _
Public Class CustomerRolesHouseholdMemberViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList
    
    
    ''' <summary>
    ''' The constructors forward unchanged to the base collection. The serialization overload lets
    ''' the Serializable list be restored, and the others seed either the organization pair or a
    ''' name and parent object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub
    
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    ''' <summary>
    ''' Sets the name, namespace and type mappings that InitializeSchema and the typed members
    ''' depend on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name supplied through a constructor is kept; only an empty name is replaced with the
        ' class name.
        If (Me.Name.Length = 0) Then
            Me.Name = "CustomerRolesHouseholdMemberViewList"
        End If
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList)
        ' The concrete list and item types come from App.GetAPITypeForInterface, so the classes
        ' actually instantiated are whatever App maps these interfaces to.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
    
    ''' <summary>
    ''' Shadows hides the base indexer so that callers get the item interface type. An out-of-range
    ''' index returns Nothing instead of throwing.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView
        Get
            ' Example: with three items, indexes 0 to 2 return items, while 3 or -1 fall through
            ' to Nothing.
            If ((nIndex >= 0)  _
                        And (nIndex < Me.Items.Count)) Then
                Return CType(MyBase.Item(nIndex),CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)
            End If
Return Nothing
        End Get
    End Property
    
    ''' <summary>
    ''' Loads the rows for one constituent role id, the property the schema marks as key position 1.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerConstituentRoleId As Long)
        ' Reset clears criteria left by an earlier fill, so the new query is not combined with
        ' them.
        Me.Filter.Reset
        ' The filter takes string values, so the Long is converted first; for example, 42 becomes
        ' "42".
        Me.Filter.Add("CustomerConstituentRoleId", CStr(CustomerConstituentRoleId))
        ' The parameterless Fill overload is then called and loads with the filter just set.
        Me.Fill
    End Sub
    
    
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView) As Integer
        MyBase.Add(Item)
        ' Returns Count - 1, which is the new item's index when the base Add appends at the end;
        ' adding to a list of two items returns 2.
        Return (Me.Count - 1)
    End Function
    
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView
        Return CType(MyBase.AddNew,CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)
    End Function
    
    ''' <summary>
    ''' Differs from AddNew by taking the object from BaseCreateNew and setting IsNewObjectFlag on
    ''' it before returning.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView
        Dim obj As CALNENIX.API.Core.IBusinessObject
        obj = MyBase.BaseCreateNew
        obj.IsNewObjectFlag = true
        Return CType(obj,CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)
    End Function
    
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)
        MyBase.Remove(Item)
    End Sub
    
    ''' <summary>
    ''' Builds the single schema for this list: table metadata first, then one property info per
    ''' item property. Each Name matches the Getter key in the item class, and each ColumnName names
    ''' the view column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As CALNENIX.API.Core.ISchema
        schema = New CALNENIX.API.Core.Schema
        schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Customer Roles Household Member View"
        schema.TableName = "CUS_ROLES_HH_MEMBER_VW"
        ' CBool("False") evaluates to False, so the primary search group is turned off.
        schema.UsePrimarySearchGroup = CBool("False")
        ' Marks the source as a view rather than a table. Every property below is ReadOnly_, which
        ' fits an item class that exposes only getters.
        schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.View
        Dim CustomerHouseholdMemberIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
        CustomerHouseholdMemberIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo
        With CustomerHouseholdMemberIdProperty
            .Name = "CustomerHouseholdMemberId"
            .ColumnName = "CUS_HH_Member_ID"
            .Type = GetType(long)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Customer Household Member Id"
            .Description = "Customer Household Member Id"
            .IsValueType = true
            .IsRequired = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "NUMERIC_ID"
        End With
        schema.PropertyInfoList.Add(CustomerHouseholdMemberIdProperty)
        
        Dim CustomerHouseholdIdProperty As CALNENIX.API.Core.StringValuePropertyInfo
        CustomerHouseholdIdProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With CustomerHouseholdIdProperty
            .Name = "CustomerHouseholdId"
            .ColumnName = "CUS_Household_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Customer Household Id"
            .Description = "Customer Household Id"
            .IsValueType = true
            .IsRequired = true
            ' The customer id length is read from App.ApplicationRuntimeParameters each time the
            ' schema is built. The value is recorded as left padded with the character 0 and no
            ' prefix, and MasterCustomerId below uses the same rules.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
            .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = CType("0",Char)
            .PaddingPrefix = ""
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "CUSTOMER_ID"
        End With
        schema.PropertyInfoList.Add(CustomerHouseholdIdProperty)
        
        Dim LastFirstNameProperty As CALNENIX.API.Core.StringValuePropertyInfo
        LastFirstNameProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With LastFirstNameProperty
            .Name = "LastFirstName"
            .ColumnName = "LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Last First Name"
            .Description = "Last First Name"
            .IsValueType = true
            .MaxLength = 80
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "FULL_NAME"
        End With
        schema.PropertyInfoList.Add(LastFirstNameProperty)
        
        Dim OrganizationIdProperty As CALNENIX.API.Core.StringValuePropertyInfo
        OrganizationIdProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = true
            .IsRequired = true
            ' Both organization fields share the ORG type reference and an 8-character limit.
            .MaxLength = 8
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "ORG"
        End With
        schema.PropertyInfoList.Add(OrganizationIdProperty)
        
        Dim OrganizationUnitIdProperty As CALNENIX.API.Core.StringValuePropertyInfo
        OrganizationUnitIdProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = true
            .IsRequired = true
            .MaxLength = 8
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "ORG"
        End With
        schema.PropertyInfoList.Add(OrganizationUnitIdProperty)
        
        Dim MasterCustomerIdProperty As CALNENIX.API.Core.StringValuePropertyInfo
        MasterCustomerIdProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With MasterCustomerIdProperty
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = true
            .IsRequired = true
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
            .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = CType("0",Char)
            .PaddingPrefix = ""
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "CUSTOMER_ID"
        End With
        schema.PropertyInfoList.Add(MasterCustomerIdProperty)
        
        Dim SubCustomerIdProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
        SubCustomerIdProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With SubCustomerIdProperty
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = true
            .IsRequired = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "SUB_SEQUENCE"
        End With
        schema.PropertyInfoList.Add(SubCustomerIdProperty)
        
        Dim DisplayOrderProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
        DisplayOrderProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With DisplayOrderProperty
            .Name = "DisplayOrder"
            .ColumnName = "DISPLAY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Display Order"
            .Description = "Display Order"
            .IsValueType = true
            .IsRequired = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "SORT_ORDER"
        End With
        schema.PropertyInfoList.Add(DisplayOrderProperty)
        
        Dim PrimaryFlagProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
        PrimaryFlagProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PrimaryFlagProperty
            .Name = "PrimaryFlag"
            .ColumnName = "PRIMARY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Primary"
            .Description = "Primary"
            .IsValueType = true
            ' PrimaryFlag has a default of False and no required flag, while ActiveFlag below sets
            ' neither.
            .DefaultValue = false
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "YES_NO"
        End With
        schema.PropertyInfoList.Add(PrimaryFlagProperty)
        
        Dim BeginDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
        BeginDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With BeginDateProperty
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Begin Date"
            .Description = "Begin Date"
            .IsValueType = true
            ' BeginDate is required but EndDate is not, so an item may have no end date.
            .IsRequired = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "date"
        End With
        schema.PropertyInfoList.Add(BeginDateProperty)
        
        Dim EndDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
        EndDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
        With EndDateProperty
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "End Date"
            .Description = "End Date"
            .IsValueType = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "date"
        End With
        schema.PropertyInfoList.Add(EndDateProperty)
        
        Dim ActiveFlagProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
        ActiveFlagProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With ActiveFlagProperty
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Active"
            .Description = "Active"
            .IsValueType = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "varchar"
        End With
        schema.PropertyInfoList.Add(ActiveFlagProperty)
        
        Dim CommentsProperty As CALNENIX.API.Core.StringValuePropertyInfo
        CommentsProperty = New CALNENIX.API.Core.StringValuePropertyInfo
        With CommentsProperty
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = true
            .MaxLength = 255
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        schema.PropertyInfoList.Add(CommentsProperty)
        
        Dim CustomerConstituentRoleIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
        CustomerConstituentRoleIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo
        With CustomerConstituentRoleIdProperty
            .Name = "CustomerConstituentRoleId"
            .ColumnName = "CUS_CONSTITUENT_ROLE_ID"
            .Type = GetType(long)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
            .Caption = "Customer Constituent Role Id"
            .Description = ""
            .IsValueType = true
            ' The role id is the first key column and the one Fill filters on, although it is not
            ' marked required.
            .KeyPosition = 1
            .MinValue = CType(1,long)
            ' 999999999999 is above Integer's maximum of 2,147,483,647, so the range is held as
            ' Long; valid ids run from 1 through twelve nines.
            .MaxValue = CType(999999999999,long)
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            .TypeRef = "NUMERIC_ID"
        End With
        schema.PropertyInfoList.Add(CustomerConstituentRoleIdProperty)
        
        ' The code property is registered last in the schema, whereas the item's
        ' PropertyDescriptors lists it eighth, so schema order and display order differ.
        Dim ConstituentRoleCodeProperty As CALNENIX.API.Core.CodePropertyInfo
        ConstituentRoleCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
        With ConstituentRoleCodeProperty
            .Name = "ConstituentRoleCode"
            .ColumnName = "CONSTITUENT_ROLE_CODE"
            .IsValueType = true
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            ' The Type is the concrete ConstituentRoleCode class while the item property exposes
            ' ICode, and PropertyType is CodeProperty rather than StandardProperty.
            .Type = GetType(CALNENIX.API.Core.ConstituentRoleCode)
            .Caption = "Constituent Role"
            .Description = "Constituent Role"
            .IsRequired = true
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly_
            ' These three CodeParameter entries attach the Subsystem, Type and Option_1 values to
            ' the code property, each created with False as its third argument.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", false))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CONSTITUENT_ROLE", false))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Option_1", "Option_1", false))
        End With
        schema.PropertyInfoList.Add(ConstituentRoleCodeProperty)
        
        ' The schema is registered only after all fifteen property infos have been added to it.
        Me.Schemas.Add(schema)
    End Sub
    
    ''' <summary>
    ''' Lets the list supply item descriptors without an instance by delegating to the concrete item
    ''' type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView))
        ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors declared
        ' on a base type of the resolved type.
        Dim m As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If (m Is Nothing) Then
            ' Without such a method, the plain TypeDescriptor properties of the type are returned,
            ' with no bindable filter and no fixed order.
            Return TypeDescriptor.GetProperties(t)
        Else
            ' Invoke gets Nothing as the target because the method is shared, and Nothing as the
            ' arguments because it takes none. When the resolved type is
            ' CustomerRolesHouseholdMemberView, this yields its sorted, bindable collection.
            Return CType(m.Invoke(Nothing,Nothing),PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
