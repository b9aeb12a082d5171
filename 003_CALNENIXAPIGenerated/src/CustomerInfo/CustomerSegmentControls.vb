Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Customer Segment Control objects")> _
Public Class CustomerSegmentControls
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls
    '-----------------------------------------------------------------------------------------------------------
    '   Contructors/Dispoers/Finalizers region:
    '-----------------------------------------------------------------------------------------------------------
#Region "Constructors/Disposers/Finalizers"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and org unit through the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a parent business object with the given name. InitializeClass
    ''' keeps this name because it is not empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for this Serializable collection. It passes the info and context
    ''' straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
    '-----------------------------------------------------------------------------------------------------------
    '   Methods and Functions region:
    '-----------------------------------------------------------------------------------------------------------
#Region "Methods and Functions"

    Protected Overrides Sub InitializeClass()
        ' A name that is already set, such as one passed to the Name constructor, is kept. Only an
        ' empty name is replaced.
        If Me.Name.Length = 0 Then Name = "CustomerSegmentControls"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
        ' The concrete list and item types are looked up from their interfaces through Global.App,
        ' so the classes used come from that mapping rather than from this file.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentControl)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSegmentControl Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.Item
        Get
            ' An index below zero or at or past Count returns Nothing instead of throwing, so
            ' callers must check for Nothing. Both comparisons use And, so both are always
            ' evaluated; they are plain comparisons with no side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerSegmentControl)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal CustomerSegmentControlId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.Fill
        ' The filter is reset first so that conditions from an earlier load do not narrow this
        ' one. The only condition left is the key ID.
        Filter.Reset()
        Filter.Add("CustomerSegmentControlId", CustomerSegmentControlId)
        ' The parameterless Fill loads using the filter built just above.
        Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSegmentControl) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.Add
        MyBase.Add(Item)
        ' Returns Count - 1 after the add, which is the last position in the collection.
        Return Me.Count - 1
    End Function

    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentControl Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerSegmentControl)
    End Function

    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentControl Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.CreateNew
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
        ' Unlike AddNew, this method sets IsNewObjectFlag on the new object itself before
        ' returning it.
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, CALNENIX.API.CustomerInfo.ICustomerSegmentControl)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSegmentControl) Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControls.Remove
        MyBase.Remove(Item)
    End Sub
#End Region
    '-----------------------------------------------------------------------------------------------------------
    '   Overridable Schema initialization
    '-----------------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()
        ' The schema name is read from _ListInterface, which InitializeClass sets. InitializeClass
        ' must run before this method, or this line fails on a null reference.
        Dim s As ISchema
        s = New CALNENIX.API.Core.Schema
        With s
            .Name = _ListInterface.FullName
            .ItemCaption = "Customer Segment Control"
            ' Records map to the CUS_SEGMENT_CONTROL table, and DatabaseObjectType marks it as a
            ' table.
            .TableName = "CUS_SEGMENT_CONTROL"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With
        '------------------------------------------------------------------------------
        '   Insert property definitions here. These definitions should include
        '   all the properties as defined in the interface.
        '   The definitions MUST use full namespace specification for 
        '   the class in the AddNew statement when defining properties.
        '------------------------------------------------------------------------------
        Dim p_CustomerSegmentControlId As New CALNENIX.API.Core.LongValuePropertyInfo
        With p_CustomerSegmentControlId
            .Name = "CustomerSegmentControlId"
            .ColumnName = "CUS_SEGMENT_CONTROL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Segment Control ID"
            .Description = "This value property displays the segment control ID."
            .IsValueType = True
            ' The ID is auto-numbered, required, and the schema's only key. MinValue 0 rules out
            ' negative IDs.
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            ' Sequence numbers do not follow the order in which properties are added. The rule
            ' code is 2, the qualifiers are 3 and 4, the audit fields are 6, 7, 8, 9 and 11, and
            ' the web flag is 10. Several properties set none.
            .PropertySequenceNumber = 1
            ' Range related properties here:
            .MinValue = 0
            ' The range needs a Long. 999999999999 has twelve digits and is far above Integer's
            ' 2147483647, so this literal is already typed as Long.
            .MaxValue = 999999999999
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "NUMERIC_ID"
        End With
        ' Each property is added to the schema right after its block sets it up, so the add order
        ' matches the order of the blocks in this method.
        s.Add(p_CustomerSegmentControlId)
        Dim p_OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the name of the organization."
            .IsValueType = True
            ' Organization and org unit share the ORG type reference. Both are limited to 8
            ' characters and stored in uppercase.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "ORG"
        End With
        s.Add(p_OrganizationId)
        Dim p_OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit."
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "ORG"
        End With
        s.Add(p_OrganizationUnitId)
        Dim p_UserId As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_UserId
            .Name = "UserId"
            .ColumnName = "USER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "User ID"
            .Description = "This value property displays the user ID."
            .IsValueType = True
            ' UserId uses the same USER_ID type reference, 20-character limit and uppercase rule
            ' as AddedBy and ChangedBy.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "USER_ID"
        End With
        s.Add(p_UserId)
        Dim p_MasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_MasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            ' MaxLength comes from the runtime parameters when the schema is built, not from a
            ' constant here, so it can differ between installations.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Padding is on the left with "0". For example, with a length of 8, the ID 123 becomes
            ' 00000123. PaddingPrefix is set to an empty string, so nothing is placed in front of
            ' the padding.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "CUSTOMER_ID"
        End With
        s.Add(p_MasterCustomerId)
        Dim p_SubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With p_SubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the sub ID."
            .IsValueType = True
            ' Range related properties here:
            .MinValue = -999
            .MaxValue = 999
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "SUB_SEQUENCE"
        End With
        s.Add(p_SubCustomerId)
        Dim p_SegmentQualifier1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_SegmentQualifier1
            .Name = "SegmentQualifier1"
            .ColumnName = "SEGMENT_QUALIFIER1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Qualifier 1"
            .Description = "This value property displays the Qualifier 1."
            .IsValueType = True
            .IsRequired = True
            .PropertySequenceNumber = 3
            ' Both qualifiers allow up to 8000 characters. Only Qualifier 1 is required.
            .MaxLength = 8000
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        s.Add(p_SegmentQualifier1)
        Dim p_SegmentQualifier2 As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_SegmentQualifier2
            .Name = "SegmentQualifier2"
            .ColumnName = "SEGMENT_QUALIFIER2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Qualifier 2"
            .Description = "This value property displays the Qualifier 2."
            .IsValueType = True
            .PropertySequenceNumber = 4
            .MaxLength = 8000
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        s.Add(p_SegmentQualifier2)
        Dim p_SegmentControlFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_SegmentControlFlag
            .Name = "SegmentControlFlag"
            .ColumnName = "SEGMENT_CONTROL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Create Segment Member Records"
            .Description = "This value property allows setting the Create Segment Member Records flag."
            .IsValueType = True
            .PropertySequenceNumber = 5
            ' SegmentControlFlag and WebSegmentControlFlag default to False, so neither right is
            ' granted on a new record.
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_SegmentControlFlag)
        Dim p_WebSegmentControlFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_WebSegmentControlFlag
            .Name = "WebSegmentControlFlag"
            .ColumnName = "WEB_SEGMENT_CONTROL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Online Group Manager"
            .Description = "Identifies the user as having affiliate manager privileges online"
            .IsValueType = True
            .PropertySequenceNumber = 10
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_WebSegmentControlFlag)
        Dim p_AddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy and AddedOn are required, but ChangedBy and ChangedOn are not. A record that
            ' has never been modified can leave the change fields empty.
            .IsRequired = True
            .PropertySequenceNumber = 11
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "USER_ID"
        End With
        s.Add(p_AddedBy)
        Dim p_AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With p_AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date that the record was added."
            .IsValueType = True
            .IsRequired = True
            .PropertySequenceNumber = 8
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "datetime"
        End With
        s.Add(p_AddedOn)
        Dim p_ChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the last person to modify the record."
            .IsValueType = True
            .PropertySequenceNumber = 9
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "USER_ID"
        End With
        s.Add(p_ChangedBy)
        Dim p_ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With p_ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .PropertySequenceNumber = 6
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "datetime"
        End With
        s.Add(p_ChangedOn)
        Dim p_ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With p_ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .PropertySequenceNumber = 7
            ' Default 0 lies inside the range -999999999999 to 999999999999 set below.
            .DefaultValue = 0
            ' Range related properties here:
            .MinValue = -999999999999
            .MaxValue = 999999999999
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "CONCURRENCY_ID"
        End With
        s.Add(p_ConcurrencyId)
        Dim p_ReadOnlyFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_ReadOnlyFlag
            .Name = "ReadOnlyFlag"
            .ColumnName = "READ_ONLY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Read Only"
            .Description = "Indicates whether the user can update an individual affiliateâ" & ChrW(&H80) & ChrW(&H99) & "s profile"
            .IsValueType = True
            ' This is the only permission flag that defaults to True. A new record starts
            ' read-only for profile updates and grants none of the other rights until they are
            ' set.
            .DefaultValue = True
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_ReadOnlyFlag)
        Dim p_CanAddMemberFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanAddMemberFlag
            .Name = "CanAddMemberFlag"
            .ColumnName = "CAN_ADD_MEMBER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Add Individual to Group"
            .Description = "Indicates that the user can search for and/or create a new customer for this group"
            .IsValueType = True
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_CanAddMemberFlag)
        Dim p_CanRemoveMemberFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanRemoveMemberFlag
            .Name = "CanRemoveMemberFlag"
            .ColumnName = "CAN_REMOVE_MEMBER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Remove Individual from Group"
            .Description = "Indicates that the user can end an employment relationship"
            .IsValueType = True
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_CanRemoveMemberFlag)
        Dim p_CanPlaceOrderFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanPlaceOrderFlag
            .Name = "CanPlaceOrderFlag"
            .ColumnName = "CAN_PLACE_ORDER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Place Order"
            .Description = "Indicates that the user can place orders on behalf of the individuals they manage"
            .IsValueType = True
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_CanPlaceOrderFlag)
        Dim p_CanEditSegmentOwnerFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanEditSegmentOwnerFlag
            .Name = "CanEditSegmentOwnerFlag"
            .ColumnName = "CAN_EDIT_SEGMENT_OWNER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Edit Group Profile"
            .Description = "Indicates that the user can make updates on the companyâ" & ChrW(&H80) & ChrW(&H99) & "s My Account page"
            .IsValueType = True
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_CanEditSegmentOwnerFlag)
        Dim p_BeginDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With p_BeginDate
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "Indicates the first day the customer became a group manager"
            .IsValueType = True
            ' BeginDate is required and defaults to the schema build date. EndDate, below, is
            ' optional.
            .IsRequired = True
            ' Today.Date is read once, when this schema is built. The default is the date at that
            ' moment, so a schema built before midnight and used after it gives the previous day's
            ' date.
            .DefaultValue = Today.Date
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "datetime"
        End With
        s.Add(p_BeginDate)
        Dim p_EndDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With p_EndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "Identifies the last day the customer was a group manager."
            ' EndDate has no default and is not required. An empty value leaves the manager period
            ' open.
            .IsValueType = True
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "datetime"
        End With
        s.Add(p_EndDate)
        Dim p_CanAssignGroupManager As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanAssignGroupManager
            .Name = "CanAssignGroupManager"
            .ColumnName = "CAN_ASSIGN_GROUP_MGR_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Identify Group Manager"
            .Description = "Indicates that the user can identify other customers as affiliate managers, and can modify existing managerâ" & ChrW(&H80) & ChrW(&H99) & "s permissions"
            .IsValueType = True
            ' CanAssignGroupManager defaults to False like the other permission flags. Only
            ' ReadOnlyFlag starts as True.
            .DefaultValue = False
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            '=================================================================
            ' Setting TypeRef to a valid domain will provide the following
            '	1. The type of the property when the type is not explicitly
            '		stated.
            '	2. Most of the other properties of the property.
            '=================================================================
            .TypeRef = "YES_NO"
        End With
        s.Add(p_CanAssignGroupManager)
        Dim p_SegmentRuleCode As New CALNENIX.API.Core.CodePropertyInfo
        With p_SegmentRuleCode
            .Name = "SegmentRuleCode"
            .ColumnName = "SEGMENT_RULE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            ' A code property holds an AppCode rather than a plain string, with PropertyType set
            ' to Code instead of Value.
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Segment Rule"
            .Description = "This code property displays the Segment Rule code."
            .PropertySequenceNumber = 2
            .IsRequired = True
            ' The rule code can be set when the record is created but is read-only on update.
            ' Changing it means replacing the record.
            .IsReadOnly.OnUpdate = True
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
            ' Codes related properties here:
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SEGMENT_RULE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
        End With
        s.Add(p_SegmentRuleCode)
        Dim p_CanEditIndividualProfileFLag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With p_CanEditIndividualProfileFLag
            ' No ColumnName or TypeRef is set here, unlike the stored fields above. This property
            ' carries only the caption and type given in this block.
            .Name = "CanEditIndividualProfileFlag"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Edit Individual Profile"
            .Description = ""
            .IsValueType = True
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        s.Add(p_CanEditIndividualProfileFLag)
        Dim p_QualifierDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With p_QualifierDescription
            ' Like the property above, this one sets no ColumnName or TypeRef. It is the only
            ' string property here with no MaxLength.
            .Name = "QualifierDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Name"
            .Description = ""
            .IsValueType = True
            ' Behavior properties
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        s.Add(p_QualifierDescription)
        ' The schema is registered only after every property has been added to it.
        Me.Schemas.Add(s)
    End Sub
    '------------------------------------------------------------------------------------------------------------
    ' Retrieving the shared property info as defined in the Customer DB.
    '------------------------------------------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As Type = Global.App.GetAPITypeForInterface(GetType(ICustomerSegmentControl))
        ' This looks for a public static PropertyDescriptors method on the item type, including
        ' one inherited through FlattenHierarchy. More than one such overload makes GetMethod
        ' throw an AmbiguousMatchException.
        Dim propInfo As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If propInfo Is Nothing Then
            ' If the item type has no such method, the descriptors come from ordinary
            ' TypeDescriptor reflection over the item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoke(Nothing, Nothing) calls the method as static with no arguments. The method
            ' found must take no parameters and must return a PropertyDescriptorCollection, or the
            ' call or the cast throws.
            Return CType(propInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
