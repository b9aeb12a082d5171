' Defines a bindable collection of saved-query detail records. It maps each record to the
' META_SAVED_QUERY_DETAIL table through a schema built in code. InitializeClass sets the list and
' item interfaces and resolves their concrete types. InitializeSchema depends on those values,
' because it names the schema after the list interface. Fill narrows the inherited filter to one
' query, view and column before loading. The typed Item, Add, AddNew, CreateNew and Remove members
' wrap the base collection and cast to the detail interface. PropertyDescriptors hands binding
' metadata off to the item type when that type provides its own.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices
Imports CALNENIX.Enumerations
Imports CALNENIX

Namespace MetaDataInfo

	<Serializable(), _
   Bindable(True), _
   ListBindable(True), _
   Description("A collection of MetadataSavedQueryDetail objects.")> _
  Public Class MetadataSavedQueryDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails

    Public Sub New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's identity; the interface and type fields set here are read later by
    ''' InitializeSchema and PropertyDescriptors.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Assigns the default name only when none was set, so a name passed to the Name/ParentObject
      ' constructor is kept.
      If Me.Name.Length = 0 Then Me.Name = "MetadataSavedQueryDetails"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo
      _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails)
      ' The concrete list and item types are looked up from their interfaces rather than written
      ' in, so the API type registered for each interface is what gets used.
      _ListType = GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail)
      _ItemType = GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' The typed indexer returns Nothing for an out-of-range index instead of throwing; with 3
    ''' items, an index of 3 or -1 gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.Item
      Get
        ' And does not short-circuit, so both comparisons run, but reading Items.Count is harmless
        ' either way.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' This will fill the query details based upon the matches.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal QueryName As String, ByVal ViewName As String, ByVal ColumnName As String) Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.Fill
      ' The filter is reset first so that conditions from an earlier Fill do not combine with the
      ' new ones.
      Me.Filter.Reset()
      Me.Filter.Add("QueryName", QueryName)
      Me.Filter.Add("ViewName", ViewName)
      Me.Filter.Add("ColumnName", ColumnName)
      ' The parameterless base Fill loads rows using the three conditions just added, which are
      ' the schema's key columns at positions 1 to 3.
      Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.Add
      MyBase.Add(Item)
      ' Returns Count - 1 after the base Add, so the first item added to an empty collection
      ' reports index 0.
      Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.AddNew
      Return CType(MyBase.AddNew(), CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.CreateNew
      ' The object comes from BaseCreateNew and is flagged as new, so later code can tell it from
      ' a record loaded from the table.
      Dim NewObject As IBusinessObject = Me.BaseCreateNew()
      NewObject.IsNewObjectFlag = True
      Return CType(NewObject, CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail) Implements CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the column map and validation rules that the base collection uses for this table;
    ''' each property object pairs a property name with its database column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim _Schema As CALNENIX.API.Core.ISchema
      _Schema = New CALNENIX.API.Core.Schema()
      ' Uses _ListInterface, so InitializeClass must already have set it; if it were Nothing,
      ' reading FullName would throw.
      _Schema.Name = _ListInterface.FullName
      _Schema.ItemCaption = "Metadata Saved Query Detail"
      _Schema.TableName = "META_SAVED_QUERY_DETAIL"
      _Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      Dim QueryNameProperty As New StringValuePropertyInfo()
      With QueryNameProperty
        .Name = "QueryName"
        .ColumnName = "QUERY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Query Name"
        .Description = "This value property displays the name of the query."
        .IsValueType = True
        .IsRequired = True
        ' Query, view and column names carry key positions 1, 2 and 3, so together they form the
        ' record's composite key.
        .KeyPosition = 1
        .MaxLength = 30
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      _Schema.Add(QueryNameProperty)

      Dim ViewNameProperty As New StringValuePropertyInfo()
      With ViewNameProperty
        .Name = "ViewName"
        .ColumnName = "VIEW_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "View Name"
        .Description = "This value property displays the name of the view."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 30
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      _Schema.Add(ViewNameProperty)

      Dim ColumnNameProperty As New StringValuePropertyInfo()
      With ColumnNameProperty
        .Name = "ColumnName"
        .ColumnName = "COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Column Name"
        .Description = "This value property displays the name of the column."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 30
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "varchar"
      End With
      _Schema.Add(ColumnNameProperty)

      Dim DisplayOrderProperty As New IntegerValuePropertyInfo()
      With DisplayOrderProperty
        .Name = "DisplayOrder"
        .ColumnName = "DISPLAY_ORDER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Display Order"
        .Description = "This value property displays the order things will displays in the column."
        .IsValueType = True
        .IsRequired = True
        ' Display order must be a whole number from -999 to 999 inclusive, and it is required.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "SORT_ORDER"
      End With
      _Schema.Add(DisplayOrderProperty)

      Dim FilterDataProperty As New StringValuePropertyInfo()
      With FilterDataProperty
        .Name = "FilterData"
        .ColumnName = "FILTER_DATA"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Filter Data"
        .Description = "This value property displays the filter data."
        ' Filter data is the only text value here with no IsRequired flag, and it allows at most
        ' 50 characters.
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "varchar"
      End With
      _Schema.Add(FilterDataProperty)

      Dim QueryOrderProperty As New IntegerValuePropertyInfo()
      With QueryOrderProperty
        .Name = "QueryOrder"
        .ColumnName = "QUERY_ORDER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Query Order"
        .Description = "This value property displays the query order."
        .IsValueType = True
        ' Query order has the same -999 to 999 range as display order, but it is not required.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "SORT_ORDER"
      End With
      _Schema.Add(QueryOrderProperty)

      Dim AddedByProperty As New StringValuePropertyInfo()
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' The user name columns ADDOPER and MODOPER are limited to 20 characters and carry a
        ' lower-case capitalization rule.
        .Capitalization = CapitalizationRuleEnum.Lower
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "USER_ID"
      End With
      _Schema.Add(AddedByProperty)

      Dim AddedOnProperty As New DateValuePropertyInfo()
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "datetime"
      End With
      _Schema.Add(AddedOnProperty)

      Dim ChangedByProperty As New StringValuePropertyInfo()
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Lower
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "USER_ID"
      End With
      _Schema.Add(ChangedByProperty)

      Dim ChangedOnProperty As New DateValuePropertyInfo()
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "datetime"
      End With
      _Schema.Add(ChangedOnProperty)

      Dim ConcurrencyIdProperty As New LongValuePropertyInfo()
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        ' The concurrency value must lie between 0 and 999999999999; it is a Long because that
        ' upper bound is beyond the Integer range.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers._Friend
        .TypeRef = "CONCURRENCY_ID"
      End With
      _Schema.Add(ConcurrencyIdProperty)

      Dim OperatorCodeProperty As New CodePropertyInfo()
      With OperatorCodeProperty
        .Name = "OperatorCode"
        .ColumnName = "OPERATOR_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Operator"
        .Description = "Operator"
        .IsRequired = True
        .AccessModifier = AccessModifiers._Friend
        ' The operator is a code property rather than a plain value, and it is narrowed by two
        ' code parameters, subsystem META and type OPERATOR.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "META", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OPERATOR", False))
      End With
      _Schema.Add(OperatorCodeProperty)

      ' The finished schema is registered only after every property has been added to it.
      Schemas.Add(_Schema)
    End Sub

    ''' <summary>
    ''' Shadows hides the base shared method, so calls made through this collection type return the
    ''' item type's descriptors.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim _Type As Type = GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail))
      ' FlattenHierarchy lets the search find a public shared PropertyDescriptors declared on a
      ' base class of the item type as well.
      Dim _Method As MethodInfo = _Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If _Method Is Nothing Then
        ' If the item type has no such method, the collection falls back to the standard
        ' TypeDescriptor property list, which is not filtered or sorted.
        Return TypeDescriptor.GetProperties(_Type)
      End If
      ' The method is shared and takes no arguments, so Invoke gets Nothing as both the target and
      ' the argument list.
      Return CType(_Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
