' Defines the Exclude Tab list and item pair. ExcludeTabs is a collection whose schema maps items
' to the exclude_tab table. ExcludeTab is one row, with TableName and LevelIndicator values read
' and written by name through the base Getter and Setter. InitializeClass records the interface
' and concrete types for the collection and its items, and InitializeSchema builds the column
' mapping with TableName as the required key. Fill(TableName) narrows loading to one table name
' through the collection's filter, and the collection's PropertyDescriptors defers to the item
' type's own ordered list.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of Exclude Tab objects")> _
  Public Class ExcludeTabs
    Inherits [BusinessObjectCollection]
    Implements CALNENIX.API.MiscellaneousInfo.IExcludeTabs

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)

    End Sub

#Region " IBusinessObject "

    ''' <summary>
    ''' Sets the defaults the collection works from. The name becomes "ExcludeTabs" only when empty,
    ''' so a name already set is kept. It also sets the namespace and the list and item types
    ''' resolved from their interfaces.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "ExcludeTabs"
      CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo

      _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IExcludeTabs)
      _ListType = GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IExcludeTab)
      _ItemType = GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Indexer "

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IExcludeTab
      Get
        ' Out-of-range indexes return Nothing rather than throwing. For example, with 3 items,
        ' index 3 or -1 gives Nothing and index 2 gives the last item.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IExcludeTab)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Methods "

    Public Overridable Overloads Sub Fill(ByVal TableName As String)
      ' The filter is reset first so criteria left from earlier calls do not combine with the new
      ' table name. The parameterless Fill then runs with only this criterion in place.
      Me.Filter.Reset()
      Me.Filter.Add("TableName", TableName)
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IExcludeTab) As Integer
      MyBase.Add(Item)
      ' Reports the new item's position as Count - 1, which relies on MyBase.Add placing it last.
      ' With 4 items before the call, the result is 4.
      Return Me.Count - 1
    End Function

    Public Function AddNew() As CALNENIX.API.MiscellaneousInfo.IExcludeTab
      Return CType(MyBase.AddNew(), CALNENIX.API.MiscellaneousInfo.IExcludeTab)
    End Function

    Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IExcludeTab
      ' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
      ' itself before returning it typed as IExcludeTab.
      Dim obj As Core.IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return CType(obj, CALNENIX.API.MiscellaneousInfo.IExcludeTab)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IExcludeTab)
      MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Registers one schema for the list. TableName maps to the required key column table_name at
    ''' key position 1, and LevelIndicator maps to the optional column level_indicator. Both are
    ''' strings capped at 8000 characters.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As Core.ISchema
      Dim Item As Core.StringValuePropertyInfo
      Dim ValueProperty As Core.StringValuePropertyInfo

      Schema = New Core.Schema
      ' The schema is named by the list interface's full name, which InitializeClass sets.
      ' _ListInterface would still be Nothing if that method had not run first.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Exclude Tab"
      Schema.TableName = "exclude_tab"
      Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      ValueProperty = New Core.StringValuePropertyInfo
      With ValueProperty
        .Name = "TableName"
        .ColumnName = "table_name"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Table Name"
        .Description = "This value property displays the table name."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(ValueProperty)

      Item = New Core.StringValuePropertyInfo
      With Item
        .Name = "LevelIndicator"
        .ColumnName = "level_indicator"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Level Indicator"
        .Description = "This value property displays the level indicator."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "char"
      End With
      Schema.Add(Item)

      Schemas.Add(Schema)

    End Sub

#End Region

#Region "Shared Methods"

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim interfaceType As System.Type = GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IExcludeTab))
      ' Looks for a public shared PropertyDescriptors on the item type; FlattenHierarchy lets an
      ' inherited shared one count too. ExcludeTab defines one, so its fixed order is used.
      ' Without one, TypeDescriptor lists the type's properties in its own order.
      Dim method = interfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(interfaceType)
      Else
        ' Invoke gets Nothing as the target because the method is shared, and Nothing for
        ' arguments because it takes none.
        Return CType(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

  <Serializable()> _
  <Description("Exclude Tab")> _
  Public Class ExcludeTab
    Inherits [BusinessObject]
    Implements CALNENIX.API.MiscellaneousInfo.IExcludeTab

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region

#Region " Public Structures "

#End Region

#Region " Events "

#End Region

#Region " Properties "

    '''<summary>
    ''' Return the type of the parent container for this object.
    '''</summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Ties each ExcludeTab to the ExcludeTabs collection class.
        Return GetType(ExcludeTabs)
      End Get
    End Property


    ''' <summary>
    ''' The key strings given to Getter and Setter match the property names TableName and
    ''' LevelIndicator registered in the list's schema.
    ''' </summary>
    <Search(SearchTypes.Index, 0)> _
    Public Overridable Property TableName() As String Implements CALNENIX.API.MiscellaneousInfo.IExcludeTab.TableName
      Get
        Return CType(Getter("TableName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("TableName", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 1)> _
    Public Overridable Property LevelIndicator() As String Implements CALNENIX.API.MiscellaneousInfo.IExcludeTab.LevelIndicator
      Get
        Return CType(Getter("LevelIndicator"), String)
      End Get
      Set(ByVal Value As String)
        Setter("LevelIndicator", Value)
      End Set
    End Property

#End Region

#Region " Methods "

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Two slots (upper bound 1) hold the names. Sort places TableName before LevelIndicator, ahead
    ''' of any other descriptor the Bindable(True) filter lets through.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim propertyList(1) As String
      Dim attributes As System.Attribute() = New System.Attribute(0) {New BindableAttribute(True)}
      propertyList(0) = "TableName"
      propertyList(1) = "LevelIndicator"

      Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IExcludeTab)), attributes).Sort(propertyList)

    End Function

#End Region
  End Class

End Namespace
