' Links a list of security menu group access items to the SEC_MENU_GROUP_ACCESS table through the
' base collection framework. InitializeClass names the list and resolves the concrete list and
' item types from their interfaces. InitializeSchema builds one schema that maps each item
' property to a column: first the four key fields in key order, then the access privilege, the
' audit columns and the concurrency id. InitializeSchema reads _ListInterface, so InitializeClass
' must have run first. The four-key Fill turns its arguments into filter conditions on the shared
' Filter and then calls the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Namespace SecurityInfo
  '''<summary>
  ''' A collection of <see cref="SecurityMenuGroupAccess"></see> objects.
  '''</summary>
  <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of SecurityMenuGroupAccess objects.")>
  Public Class SecurityMenuGroupAccesss
    Inherits BusinessObjectCollection
    Implements ISecurityMenuGroupAccesss  ' generic list of SecurityMenuGroupAccess 

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    '''<summary>
    ''' Initializes a new Security Menu Group Access collection for 
    ''' the specified organization and organization unit.
    '''</summary>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''<summary>
    '''Initializes a new Security Menu Group Access collection as a child of a parent object.
    '''</summary>
    '''<param name="Name">
    '''The name of the collection.
    '''</param>
    '''<param name="ParentObject">
    '''The parent business object containing the collection.
    '''</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Framework Methods"

    '''<summary>
    ''' Initializes class level variables.
    '''</summary>
    Protected Overrides Sub InitializeClass()
      ' A name that is already set, such as one passed to the named-child constructor, is kept;
      ' only a zero-length name falls back to the class name.
      If Me.Name.Length = 0 Then
        Me.Name = "SecurityMenuGroupAccesss"
      End If
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.SecurityInfo
      _ListInterface = GetType(ISecurityMenuGroupAccesss)
      ' The list and item types are looked up by interface through Global.App rather than fixed to
      ' these classes, so the framework works with whatever type is registered for each interface.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISecurityMenuGroupAccess)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Shared Methods"

    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISecurityMenuGroupAccess Implements ISecurityMenuGroupAccesss.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing; with three items, both -1 and
        ' 3 give Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Item = CType(MyBase.Item(nIndex), ISecurityMenuGroupAccess)
        Else
          Item = Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                                          ByVal OrganizationUnitId As String,
                                          ByVal UserGroup As String,
                                          ByVal SecurityMenuGroupId As Long)
      ' The filter is reset first so that conditions from an earlier Fill do not pile up with the
      ' new ones.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("UserGroup", UserGroup)
      ' The numeric key is added as text, so 42 becomes "42"; the four filter fields are the
      ' schema's four key fields, so one call selects by a full key.
      Filter.Add("SecurityMenuGroupId", CStr(SecurityMenuGroupId))
      Fill()
    End Sub

    '''<summary>
    ''' Add a new item to the collection.
    '''</summary>
    ''' <returns>
    ''' Returns the index of the added item.
    ''' </returns>
    Public Function Add(ByVal Item As ISecurityMenuGroupAccess) As Integer Implements ISecurityMenuGroupAccesss.Add
      ' The returned index is Count - 1, the last position, so it matches the new item only while
      ' the base Add appends at the end; adding to a two-item list returns 2.
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Function AddNew() As ISecurityMenuGroupAccess Implements ISecurityMenuGroupAccesss.AddNew
      Return CType(MyBase.AddNew, ISecurityMenuGroupAccess)
    End Function

    ''' <summary>
    ''' Unlike AddNew, which passes on whatever the base returns, this path sets IsNewObjectFlag on
    ''' the created object itself before handing it out.
    ''' </summary>
    Public Function CreateNew() As ISecurityMenuGroupAccess Implements ISecurityMenuGroupAccesss.CreateNew
      Dim Item As IBusinessObject = Me.BaseCreateNew()
      ' Set the flag to indicate New Business Object
      Item.IsNewObjectFlag = True
      Return CType(Item, ISecurityMenuGroupAccess)
    End Function

    '''<summary>
    ''' Remove an item from the collection.
    '''</summary>
    Public Shadows Sub Remove(ByVal Item As ISecurityMenuGroupAccess) Implements ISecurityMenuGroupAccesss.Remove
      MyBase.Remove(Item)
    End Sub

    '''<summary>
    ''' Returns the property descriptors of the item type.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim mi As System.Reflection.MethodInfo
      Dim itemType As Type = Global.App.GetAPITypeForInterface(GetType(ISecurityMenuGroupAccess))
      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base type be found
      ' as well; for SecurityMenuGroupAccess this finds its own shared function, which returns the
      ' bindable properties in key-then-audit order.
      mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' If the registered item type has no such method, the plain TypeDescriptor list is
        ' returned, without the bindable filter or the custom order.
        Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      End If
      ' The method is static and takes no arguments, so it is invoked with no target and no
      ' parameters.
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

#Region "Database Schema"

    '''<summary>
    '''Initializes the database schema.
    '''</summary>
    Protected Overrides Sub InitializeSchema()
      Dim ds As ISchema = New Schema

      ' The schema is named after the list interface's full name.
      ds.Name = _ListInterface.FullName
      ds.ItemCaption = "Security Menu Group Access"
      ds.TableName = "SEC_MENU_GROUP_ACCESS"
      ds.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' ******** Begin Key fields ********
      Dim vpiOrgId As New StringValuePropertyInfo
      ' KeyPosition 1 to 4 orders the composite key: organization, org unit, user group, then
      ' security menu group id. This matches both the Fill arguments and the item's descriptor
      ' order.
      With vpiOrgId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8
        ' Upper-case capitalization and a length limit of 8 apply to the organization key; the org
        ' unit below follows the same rules and shares the "ORG" type reference.
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "ORG"
        ds.Add(vpiOrgId)
      End With

      Dim vpiOrgUnitId As New StringValuePropertyInfo
      With vpiOrgUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "ORG"
        ds.Add(vpiOrgUnitId)
      End With

      Dim vpiGroupCode As New StringValuePropertyInfo
      With vpiGroupCode
        .Name = "UserGroup"
        .ColumnName = "USER_GROUP"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "User Group"
        .Description = "This value property displays the user group."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' The user group allows up to 30 characters, more than the two organization keys.
        .MaxLength = 30
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "GROUP_CODE"
        ds.Add(vpiGroupCode)
      End With

      Dim vpiSecurityMenuGroupId As New LongValuePropertyInfo
      With vpiSecurityMenuGroupId
        .Name = "SecurityMenuGroupId"
        .ColumnName = "SEC_MENU_GROUP_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Security Menu Group ID"
        .Description = "This value property displays the security menu group ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        ' The id range is 0 to 999,999,999,999, at most twelve digits, which fits in a Long.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "NUMERIC_ID"
        ds.Add(vpiSecurityMenuGroupId)
      End With

      ' ******** End Key fields ********

      Dim vpiAccessPrivilege As New IntegerValuePropertyInfo
      ' Access privilege is not marked required, and its values are limited to -9 through 9.
      With vpiAccessPrivilege
        .Name = "AccessPrivilege"
        .ColumnName = "ACCESS_PRIVILEGE"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Access Privilege"
        .Description = "This value property displays the access privileges."
        .IsValueType = True
        .MinValue = -9
        .MaxValue = 9
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "numeric"
        ds.Add(vpiAccessPrivilege)
      End With

      Dim vpiAddedBy As New StringValuePropertyInfo
      ' Audit columns map to differently named database columns, such as AddedBy to ADDOPER. The
      ' item exposes all four audit properties read-only.
      With vpiAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        ' Only AddedBy is marked required among the audit fields; ChangedBy and both dates are
        ' not.
        .IsRequired = True
        .MaxLength = 20
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "varchar"
        ds.Add(vpiAddedBy)
      End With

      Dim vpiAddedOn As New DateValuePropertyInfo
      With vpiAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "datetime"
        ds.Add(vpiAddedOn)
      End With

      Dim vpiChangedBy As New StringValuePropertyInfo
      With vpiChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "varchar"
        ds.Add(vpiChangedBy)
      End With

      Dim vpiChangedOn As New DateValuePropertyInfo
      With vpiChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "datetime"
        ds.Add(vpiChangedOn)
      End With

      Dim vpiConcurrencyId As New LongValuePropertyInfo
      ' The concurrency id uses the same 0 to twelve-digit range as the menu group id. The item
      ' exposes it read-only, so callers cannot set it through the item.
      With vpiConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.None
        .TypeRef = "CONCURRENCY_ID"
        ds.Add(vpiConcurrencyId)
      End With

      ' The finished schema, carrying every column added above, is registered with the
      ' collection's Schemas.
      Schemas.Add(ds)
    End Sub

#End Region
  End Class
End Namespace
