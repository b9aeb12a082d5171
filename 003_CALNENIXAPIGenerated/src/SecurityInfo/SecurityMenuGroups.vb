' SecurityMenuGroups is the bindable collection of SecurityMenuGroup objects. It also defines the
' schema that maps each item property to a SEC_MENU_GROUP column. InitializeClass records the list
' and item interfaces and resolves their concrete types through GetAPITypeForInterface.
' InitializeSchema describes every column with caption, range, length and key position, plus two
' child lists that pass SecurityMenuGroupId down to their children. Fill by ID clears the filter
' and loads one group through the base Fill. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection, and the shared PropertyDescriptors defers to the item type.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization

Namespace SecurityInfo

  ''' <summary>
  ''' ListBindable and Bindable let designers and binding code treat this collection as a bindable
  ''' data source.
  ''' </summary>
  <Serializable()>
  <Description("A collection of SecurityMenuGroup objects.")>
  <ListBindable(True)>
  <Bindable(True)>
  Public Class SecurityMenuGroups
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroups

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Class Schema"
    ''' <summary>
    ''' Runs class setup; the item and list types resolved here are what the base collection uses to
    ''' create and hold items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Initialize the Class properties
      If Name.Length = 0 Then Name = "SecurityMenuGroups"
      CALNENIXNamespace = Enumerations.NamespaceEnum.SecurityInfo
      _ListInterface = GetType(API.SecurityInfo.ISecurityMenuGroups)
      ' The concrete list type is whatever GetAPITypeForInterface maps the interface to, not
      ' necessarily this class.
      _ListType = GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.SecurityInfo.ISecurityMenuGroup)
      _ItemType = GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.SecurityInfo.ISecurityMenuGroup Implements API.SecurityInfo.ISecurityMenuGroups.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing: with three items, index 3 or -1
        ' both yield Nothing, while 0 to 2 return the item.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), API.SecurityInfo.ISecurityMenuGroup)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads  Sub Fill(ByVal SecurityMenuGroupId As Long) Implements API.SecurityInfo.ISecurityMenuGroups.Fill
      ' Resetting first drops any earlier criteria, so only the key filter below applies to this
      ' load.
      Filter.Reset()
      ' The ID is passed as text, so 42 becomes "42" under the SecurityMenuGroupId property name.
      Filter.Add("SecurityMenuGroupId", CStr(SecurityMenuGroupId))
      Me.Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As API.SecurityInfo.ISecurityMenuGroup) As Integer Implements API.SecurityInfo.ISecurityMenuGroups.Add
      MyBase.Add(Item)
      ' Returns the new item's index, taken as the last position: adding to a list of two items
      ' returns 2.
      Return MyBase.Count - 1
    End Function

  
    Public Overloads Function AddNew() As API.SecurityInfo.ISecurityMenuGroup Implements API.SecurityInfo.ISecurityMenuGroups.AddNew
      ' Goes through the BindingList AddNew, so the created item is added to this list as a
      ' binding add-new operation.
      Return DirectCast(CType(Me, BindingList(Of IBusinessObject)).AddNew(), API.SecurityInfo.ISecurityMenuGroup)
    End Function

    Public Overloads Function CreateNew() As API.SecurityInfo.ISecurityMenuGroup Implements API.SecurityInfo.ISecurityMenuGroups.CreateNew
      Dim obj As IBusinessObject = MyBase.BaseCreateNew
      ' Marks the object as new so later processing can treat it as an unsaved row.
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, API.SecurityInfo.ISecurityMenuGroup)
    End Function

    Public Overloads Sub Remove(ByVal Item As API.SecurityInfo.ISecurityMenuGroup) Implements API.SecurityInfo.ISecurityMenuGroups.Remove
      MyBase.Remove(Item)
    End Sub


    Protected Overrides Sub InitializeSchema()
      Dim pi As PropertyInfo

      Dim itemSchema As ISchema = New Schema
      ' The schema is named after the list interface's full name and targets the SEC_MENU_GROUP
      ' table.
      itemSchema.Name = _ListInterface.FullName
      itemSchema.ItemCaption = "Security Menu Group"
      itemSchema.TableName = "SEC_MENU_GROUP"

      itemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '  SECURITY_MENU_GROUP_ID ()
      Dim pLongValuePropertyInfo2 As New LongValuePropertyInfo
      With pLongValuePropertyInfo2
        .Name = "SecurityMenuGroupId"
        .ColumnName = "SEC_MENU_GROUP_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Security Menu Group ID"
        .Description = "This value property displays the security menu group ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 makes this the first and only key column in this schema; valid values run
        ' from 0 up to 999999999999, twelve digits.
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      itemSchema.Add(pLongValuePropertyInfo2)

      '  MENU_GROUP (varchar 30)
      Dim pStringValuePropertyInfo4 As New StringValuePropertyInfo
      With pStringValuePropertyInfo4
        .Name = "MenuGroup"
        .ColumnName = "MENU_GROUP"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Menu Group"
        .Description = "This value property displays the menu group."
        .IsValueType = True
        .IsRequired = True
        ' MaxLength 30 matches the varchar 30 width of MENU_GROUP.
        .MaxLength = 30
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      itemSchema.Add(pStringValuePropertyInfo4)

      '  DISPLAY_SEQN (numeric 18)
      Dim pIntegerValuePropertyInfo8 As New IntegerValuePropertyInfo
      With pIntegerValuePropertyInfo8
        .Name = "DisplaySeqn"
        .ColumnName = "DISPLAY_SEQN"
        .Type = GetType(System.Int32)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Display Order"
        .Description = "This value property displays the order in which the menu will display."
        .IsValueType = True
        ' DisplaySeqn is limited to -99 through 99, although the column is numeric 18; for
        ' example, 100 is outside this range. It is also not marked required.
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      itemSchema.Add(pIntegerValuePropertyInfo8)

      '  ADDOPER (varchar 20)
      Dim pStringValuePropertyInfo = New StringValuePropertyInfo()
      With pStringValuePropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        ' AddedBy is marked required with a 20-character limit, whereas ChangedBy below is not
        ' required.
        .IsRequired = True
        .MaxLength = 20
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      itemSchema.Add(pStringValuePropertyInfo)

      '  ADDDATE (datetime )
      Dim pDateValuePropertyInfo = New DateValuePropertyInfo()
      With pDateValuePropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      itemSchema.Add(pDateValuePropertyInfo)

      '  MODOPER (varchar 20)
      Dim pStringValuePropertyInfo3 = New StringValuePropertyInfo()
      With pStringValuePropertyInfo3
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      itemSchema.Add(pStringValuePropertyInfo3)

      '  MODDATE (datetime )
      Dim pDateValuePropertyInfo3 = New DateValuePropertyInfo()
      With pDateValuePropertyInfo3
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      itemSchema.Add(pDateValuePropertyInfo3)

      '  CONCURRENCY_ID (numeric 18)
      Dim pLongValuePropertyInfo = New LongValuePropertyInfo()
      With pLongValuePropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.DataMember
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        ' ConcurrencyId uses the same 0 to 999999999999 range as the key, but its TypeRef is
        ' CONCURRENCY_ID instead of NUMERIC_ID.
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      itemSchema.Add(pLongValuePropertyInfo)

      ' A list property describes a child collection rather than a column, so it sets no
      ' ColumnName.
      pi = New ListPropertyInfo
      With pi
        .Name = "Accesss"
        .Type = GetType(API.SecurityInfo.ISecurityMenuGroupAccesss)
        .PropertyType = Enumerations.PropertyTypeEnum.Collection
        .Caption = ""
        .Description = "This list property displays the access privileges."
        .IsValueType = False
        CType(pi, IListPropertyInfo).Relationship.TargetCollectionInterface = GetType(API.SecurityInfo.ISecurityMenuGroupAccesss)
        CType(pi, IListPropertyInfo).Relationship.MinOccurs = 0
        CType(pi, IListPropertyInfo).Relationship.MaxOccurs = 0
        ' The pair maps the parent's SecurityMenuGroupId to the child's SecurityMenuGroupId, with
        ' ToChild propagation so the parent's key value is carried to each child.
        CType(pi, IListPropertyInfo).Relationship.Add(New API.Core.RelationshipPair("SecurityMenuGroupId", "SecurityMenuGroupId", True, Enumerations.ValuePropogationFlags.ToChild))
        ' Composition marks the access records as belonging to the group rather than merely
        ' referenced by it.
        CType(pi, IListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      itemSchema.Add(pi)

      pi = New ListPropertyInfo
      With pi
        .Name = "Items"
        .Type = GetType(API.SecurityInfo.ISecurityMenuItems)
        .PropertyType = Enumerations.PropertyTypeEnum.Collection
        .Caption = ""
        .Description = "This list property displays the different items."
        .IsValueType = False
        CType(pi, IListPropertyInfo).Relationship.TargetCollectionInterface = GetType(API.SecurityInfo.ISecurityMenuItems)
        CType(pi, IListPropertyInfo).Relationship.MinOccurs = 0
        CType(pi, IListPropertyInfo).Relationship.MaxOccurs = 0
        ' Items uses the same key mapping and ToChild propagation as Accesss, so menu items
        ' receive the group's SecurityMenuGroupId.
        CType(pi, IListPropertyInfo).Relationship.Add(New API.Core.RelationshipPair("SecurityMenuGroupId", "SecurityMenuGroupId", True, Enumerations.ValuePropogationFlags.ToChild))
        CType(pi, IListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      itemSchema.Add(pi)

      ' The schema is registered only after all column and list properties have been added to it.
      Me.Schemas.Add(itemSchema)

    End Sub

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim m As System.Reflection.MethodInfo
      Dim t As Type = GetAPITypeForInterface(GetType(API.SecurityInfo.ISecurityMenuGroup))
      ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
      ' item type be found as well.
      m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' Without such a method, this falls back to TypeDescriptor, which returns the type's
      ' properties without the Bindable filter or the fixed ordering.
      If m Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      ' Invoked with no target and no arguments, because the method is shared and parameterless.
      Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
