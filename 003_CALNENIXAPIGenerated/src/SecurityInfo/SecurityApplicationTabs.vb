' Holds a list of security application tab records and describes the database table behind them.
' Each record is keyed by an application and three tab levels. InitializeClass records the list
' and item interfaces and resolves their concrete types through App. InitializeSchema then uses
' the list interface name to build a schema that maps eleven properties to columns of
' SEC_APPL_TAB. The typed Fill overload loads rows by setting Filter before calling the base Fill.
' Add, AddNew, CreateNew and Remove wrap base members with ISecurityApplicationTab types, and
' PropertyDescriptors defers to the item type's own descriptor method when that method exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations

Namespace SecurityInfo
  ''' <summary>
  ''' ListBindable and Bindable mark the collection for data binding, and Serializable pairs with
  ''' the serialization constructor below.
  ''' </summary>
  <Serializable()> _
  <ComponentModel.ListBindable(True)> _
  <ComponentModel.Bindable(True)> _
  <ComponentModel.Description("A collection of SecurityApplicationTab objects.")> _
  Public Class SecurityApplicationTabs
    Inherits BusinessObjectCollection
    Implements ISecurityApplicationTabs

#Region " Code "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list is a named child of another business object. The name given here survives
    ''' InitializeClass, which assigns its default only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Business Methods "

    ''' <summary>
    ''' Sets the type metadata the rest of the class relies on. InitializeSchema reads
    ''' _ListInterface.FullName, so this method must have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "SecurityApplicationTabs"
      MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.SecurityInfo
      _ListInterface = GetType(ISecurityApplicationTabs)
      ' The concrete list and item types are resolved from their interfaces, so the types used are
      ' whatever App maps to each interface.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISecurityApplicationTab)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property Item(ByVal nIndex As Integer) As ISecurityApplicationTab
      Get
        ' Returns Nothing instead of throwing when the index is out of range. With 3 items,
        ' indexes 0 to 2 return items, while -1 or 3 return Nothing. And evaluates both
        ' comparisons, but neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), ISecurityApplicationTab) Else Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the tabs that match the four key columns of the schema, in key order: Application,
    ''' TabLevel1, TabLevel2, TabLevel3.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal TabLevel1 As String, ByVal TabLevel2 As String, ByVal TabLevel3 As String)
      ' Clearing the filter first stops criteria from an earlier Fill from narrowing this query.
      Filter.Reset()
      Filter.Add("Application", Application)
      Filter.Add("TabLevel1", TabLevel1)
      Filter.Add("TabLevel2", TabLevel2)
      Filter.Add("TabLevel3", TabLevel3)
      ' The parameterless base Fill runs the query with the filter just built.
      Fill()
    End Sub

    Public Function Add(ByVal Item As ISecurityApplicationTab) As Integer Implements ISecurityApplicationTabs.Add
      MyBase.Add(Item)
      ' Reports the new item's position as Count - 1, which matches an append to the end: a list
      ' holding 2 items returns 2 after the add.
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As ISecurityApplicationTab Implements ISecurityApplicationTabs.AddNew
      Return DirectCast(MyBase.AddNew(), ISecurityApplicationTab)
    End Function

    Public Function CreateNew() As ISecurityApplicationTab Implements ISecurityApplicationTabs.CreateNew
      Dim obj As IBusinessObject

      ' Unlike AddNew, this builds the item through BaseCreateNew and sets IsNewObjectFlag before
      ' returning it as the tab interface.
      obj = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, ISecurityApplicationTab)
    End Function

    Public Sub Remove(ByVal Item As ISecurityApplicationTab) Implements ISecurityApplicationTabs.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " Validation "

#End Region

#Region " Factory Methods "

#End Region

#Region " Data Access "
    ''' <summary>
    ''' Each property info maps a property name to a column, with its type, caption, length limit
    ''' and key position. Properties are added in this order: Application, the three tab levels,
    ''' Description, then the audit, concurrency and help fields, and that is the order they take in
    ''' the schema. The schema is registered in Schemas only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim p1 As StringValuePropertyInfo
      Dim p2 As DateValuePropertyInfo
      Dim p3, p4 As StringValuePropertyInfo
      Dim p5 As DateValuePropertyInfo
      Dim p6 As LongValuePropertyInfo
      Dim p7, p8 As StringValuePropertyInfo
      Dim p9, p10, p11 As StringValuePropertyInfo
      Dim newSchema As ISchema = New Schema

      ' The schema is named after the list interface, so this line depends on InitializeClass
      ' having set _ListInterface.
      newSchema.Name = _ListInterface.FullName
      newSchema.ItemCaption = "Security Application Tab"
      newSchema.TableName = "SEC_APPL_TAB"
      newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      p3 = New StringValuePropertyInfo
      With p3
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        ' Key positions 1 to 4 on Application and the three tab levels form the composite key that
        ' the typed Fill overload filters on.
        .KeyPosition = 1
        .MaxLength = 12
        ' Application is stored in uppercase with at most 12 characters. Application, Description
        ' and AddedBy are the only fields marked IsRequired; the tab levels are key parts but are
        ' not required.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        ' Every property in this schema has the PublicReadOnly access modifier.
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "APPLICATION_CODE"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p3)

      p9 = New StringValuePropertyInfo
      With p9
        .Name = "TabLevel1"
        .ColumnName = "TAB_LEVEL1"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Tab Level 1"
        .Description = "This value property displays the first tab level."
        .IsValueType = True
        .KeyPosition = 2
        .MaxLength = 30
        .AccessModifier = AccessModifiers.PublicReadOnly
        ' All three tab levels share the TAB_LEVEL type reference and a limit of 30 characters.
        .TypeRef = "TAB_LEVEL"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p9)

      p10 = New StringValuePropertyInfo
      With p10
        .Name = "TabLevel2"
        .ColumnName = "TAB_LEVEL2"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Tab Level 2"
        .Description = "This value property displays the second tab level."
        .IsValueType = True
        .KeyPosition = 3
        .MaxLength = 30
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "TAB_LEVEL"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p10)

      p11 = New StringValuePropertyInfo
      With p11
        .Name = "TabLevel3"
        .ColumnName = "TAB_LEVEL3"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Tab Level 3"
        .Description = "This value property displays the third tab level."
        .IsValueType = True
        .KeyPosition = 4
        .MaxLength = 30
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "TAB_LEVEL"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p11)

      p8 = New StringValuePropertyInfo
      With p8
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "varchar"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p8)

      p1 = New StringValuePropertyInfo
      With p1
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "USER_ID"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p1)

      p2 = New DateValuePropertyInfo
      With p2
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "datetime"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p2)

      p4 = New StringValuePropertyInfo
      With p4
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "USER_ID"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p4)

      p5 = New DateValuePropertyInfo
      With p5
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "datetime"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p5)

      p6 = New LongValuePropertyInfo
      With p6
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        ' The allowed range runs from 0 to 999999999999, that is, up to twelve digits.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p6)

      p7 = New StringValuePropertyInfo
      With p7
        .Name = "ContextHelpId"
        .ColumnName = "CONTEXT_HELP_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Context Help ID"
        .Description = "This value property displays the context help ID."
        .IsValueType = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "CONTEXT_HELP_ID"
      End With
      DirectCast(newSchema, IPropertyInfoList).Add(p7)

      ' Registration comes last, after all eleven properties have been added to the schema.
      Me.Schemas.Add(newSchema)
    End Sub

    ''' <summary>
    ''' Returns binding descriptors for the item type without naming it. It looks for a public
    ''' shared PropertyDescriptors method on the concrete type mapped to ISecurityApplicationTab,
    ''' and FlattenHierarchy lets an inherited shared method match as well.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim t As Type
      Dim method As Reflection.MethodInfo

      t = App.GetAPITypeForInterface(GetType(ISecurityApplicationTab))
      method = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
                           Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, the standard TypeDescriptor properties of that type
      ' are returned instead, with no Bindable filter and no custom order.
      If method Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' The target and the arguments are Nothing because the method is shared and takes no
        ' parameters. A method of this name that required arguments would make Invoke throw.
        Return DirectCast(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
