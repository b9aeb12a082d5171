' Exposes a typed, bindable collection of marketing list map detail items on top of
' BusinessObjectCollection and describes the MKT_LIST_MAP_DETAIL table behind them.
' InitializeClass resolves the concrete list and item types from their interfaces through App.
' InitializeSchema then builds column metadata whose three key properties are the same three
' values that the filtered Fill sets before loading. The typed members (Item, Add, AddNew,
' CreateNew, Remove) cast to and from IBusinessObject and delegate the storage work to the base
' collection. PropertyDescriptors gives binding code the item's properties without needing an
' instance.
Imports CALNENIX.API.Core

Namespace MarketingInfo
  ''' <summary>
  ''' Serializable works together with the deserialization constructor below, and the ListBindable
  ''' and Bindable attributes mark the collection as a data-binding source for designers and grids.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of MarketingListMapDetail objects.")> _
  Public Class MarketingListMapDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails

#Region " Constructors and Initialization "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization-unit identifiers straight to the base constructor,
    ''' which keeps them for the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named child of a parent business object, and the Name given here
    ''' survives InitializeClass because that method only fills in a default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Rebuilds the collection from serialized data, which the Serializable attribute relies on,
    ''' and delegates all restoration to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type mapping that the rest of the class reads, so _ListInterface must
    ''' be assigned here before InitializeSchema uses its FullName; otherwise that call would fail
    ''' on Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "MarketingListMapDetails"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MarketingInfo
      Me._ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetails)
      ' The concrete list and item classes are looked up at run time from the interfaces, so the
      ' collection's runtime types follow App's interface mapping rather than any class named in
      ' this file.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetail)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Interface "

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListMapDetail _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing, so with three items both -1
        ' and 3 yield Nothing, and callers must test the result before using it.
        If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingListMapDetail)
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads only the rows matching one composite key, and the three arguments correspond to
    ''' KeyPosition 1, 2 and 3 in the schema (ListSourceCode, ListCategory, TargetColumn).
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ListSourceCode As String, ByVal ListCategory As String, ByVal TargetColumn As String) _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.Fill
      ' Clearing the filter first stops conditions from an earlier Fill call piling up with the
      ' new ones.
      Me.Filter.Reset()
      Me.Filter.Add("ListSourceCode", ListSourceCode)
      Me.Filter.Add("ListCategory", ListCategory)
      Me.Filter.Add("TargetColumn", TargetColumn)
      ' The parameterless base Fill performs the actual load using the filter just built.
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMapDetail) As Integer _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports the new item's position as the last index, so adding to a two-item collection
      ' returns 2, which holds when the base Add appends at the end.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the item through its typed interface, while the base
    ''' call does the creation.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListMapDetail _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.AddNew
      Return CType(MyBase.AddNew, CALNENIX.API.MarketingInfo.IMarketingListMapDetail)
    End Function

    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListMapDetail _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.CreateNew
      ' BaseCreateNew builds an item of the resolved item type, and the flag is set before the
      ' item is handed out so it is already marked as new when the caller receives it.
      Dim Item As IBusinessObject = Me.BaseCreateNew
      Item.IsNewObjectFlag = True
      Return CType(Item, CALNENIX.API.MarketingInfo.IMarketingListMapDetail)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMapDetail) _
    Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetails.Remove
      ' The item is cast back to IBusinessObject because the base Remove works on that type.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Metadata "

    ''' <summary>
    ''' Builds the single schema for this collection, with one property-info object per item
    ''' property that pairs a property name with its column, type, caption, limits and lookup
    ''' parameters, and registers it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema = New Schema
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Marketing List Map Detail"
      Schema.TableName = "MKT_LIST_MAP_DETAIL"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      Dim SourceFieldOrderInfo As New IntegerValuePropertyInfo
      With SourceFieldOrderInfo
        .Name = "SourceFieldOrder"
        .ColumnName = "SOURCE_FIELD_ORDER"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Field Order"
        .Description = "This value property displays the field order."
        .IsValueType = True
        ' Field order is bounded to 1 through 999.
        .MinValue = 1
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "SORT_ORDER"
      End With
      Schema.Add(SourceFieldOrderInfo)
      Dim FixedStartPositionInfo As New IntegerValuePropertyInfo
      With FixedStartPositionInfo
        .Name = "FixedStartPosition"
        .ColumnName = "FIXED_START_POSITION"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Fixed Start Position"
        .Description = "This value property displays the fixed start position."
        .IsValueType = True
        ' The start position must lie between 1 and 9999.
        .MinValue = 1
        .MaxValue = 9999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "FIELD_POSITION"
      End With
      Schema.Add(FixedStartPositionInfo)
      Dim FixedEndPositionInfo As New IntegerValuePropertyInfo
      With FixedEndPositionInfo
        .Name = "FixedEndPosition"
        .ColumnName = "FIXED_END_POSITION"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Fixed End Position"
        .Description = "This value property displays the fixed end position."
        .IsValueType = True
        ' Unlike the start position, the end position also accepts negative values, down to -9999.
        .MinValue = -9999
        .MaxValue = 9999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "FIELD_POSITION"
      End With
      Schema.Add(FixedEndPositionInfo)
      Dim FixedValueInfo As New StringValuePropertyInfo
      With FixedValueInfo
        .Name = "FixedValue"
        .ColumnName = "FIXED_VALUE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Fixed Value"
        .Description = "This value property displays the fixed value."
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(FixedValueInfo)
      Dim AddedByInfo As New StringValuePropertyInfo
      With AddedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required and stored in uppercase with at most 20 characters, whereas
        ' ChangedBy below has the same length and case rules but is not required.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(AddedByInfo)
      Dim AddedOnInfo As New DateValuePropertyInfo
      With AddedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(AddedOnInfo)
      Dim ChangedByInfo As New StringValuePropertyInfo
      With ChangedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(ChangedByInfo)
      Dim ChangedOnInfo As New DateValuePropertyInfo
      With ChangedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(ChangedOnInfo)
      Dim ConcurrencyIdInfo As New LongValuePropertyInfo
      With ConcurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0L
        ' The concurrency ID ranges from 0 to 999999999999.
        .MaxValue = 999999999999L
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(ConcurrencyIdInfo)
      Dim ListCategoryInfo As New StringValuePropertyInfo
      With ListCategoryInfo
        .Name = "ListCategory"
        .ColumnName = "LIST_CATEGORY"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "List Category"
        .Description = "This value property displays the list category."
        .IsValueType = True
        .IsRequired = True
        ' ListCategory is the second part of the composite key and is one of the three values the
        ' filtered Fill matches on.
        .KeyPosition = 2
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(ListCategoryInfo)
      Dim ListSourceCodeInfo As New CodePropertyInfo
      With ListSourceCodeInfo
        .Name = "ListSourceCode"
        .ColumnName = "LIST_SOURCE_CODE"
        .IsValueType = True
        ' ListSourceCode is the first key part and is typed as an AppCode lookup whose two
        ' parameters pass Subsystem MKT and Type LIST_SOURCE.
        .PropertyType = Enumerations.PropertyTypeEnum.NonupdateableCodeLookupProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "List Source"
        .Description = "List Source Code"
        .KeyPosition = 1
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "LIST_SOURCE", False))
      End With
      Schema.Add(ListSourceCodeInfo)
      Dim TargetColumnInfo As New CodePropertyInfo
      With TargetColumnInfo
        .Name = "TargetColumn"
        .ColumnName = "TARGET_COLUMN"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.NonupdateableCodeLookupProperty
        ' TargetColumn completes the key as the third part, and its choices come from a column
        ' list over the MKT_PROSPECT_LOAD_VW view for application MKT001.
        .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
        .Caption = "Target Column"
        .Description = "Target Column"
        .KeyPosition = 3
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("application", "MKT001", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW", False))
      End With
      Schema.Add(TargetColumnInfo)
      Dim MarketingMapFunctionIdInfo As New CodePropertyInfo
      With MarketingMapFunctionIdInfo
        .Name = "MarketingMapFunctionId"
        .ColumnName = "MKT_MAP_FUNCTION_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.NonupdateableCodeLookupProperty
        ' The map function is optional, is not part of the key and is the only lookup here that
        ' passes no parameters.
        .Type = GetType(CALNENIX.API.Core.MapFunctionList)
        .Caption = "Map Function"
        .Description = "Map Function"
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      End With
      Schema.Add(MarketingMapFunctionIdInfo)
      Dim TargetAPIPropertyNameInfo As New CodePropertyInfo
      With TargetAPIPropertyNameInfo
        .Name = "TargetAPIPropertyName"
        .ColumnName = "TARGET_API_PROPERTY_NAME"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.NonupdateableCodeLookupProperty
        ' The target field lookup uses the same application and view parameters as TargetColumn,
        ' so both values are drawn from the same view.
        .Type = GetType(CALNENIX.API.Core.MetaViewAPIPropertyList)
        .Caption = "Target Field"
        .Description = "Target Field"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("application", "MKT001", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("view_name", "MKT_PROSPECT_LOAD_VW", False))
      End With
      Schema.Add(TargetAPIPropertyNameInfo)
      ' No ColumnName is set, unlike the table-backed properties above, so this datatype value has
      ' no column in MKT_LIST_MAP_DETAIL.
      Dim APIPropertyDatatypeInfo As New ObjectValuePropertyInfo
      With APIPropertyDatatypeInfo
        .Name = "APIPropertyDatatype"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Datatype"
        .Description = "This transient property displays the API property datatype."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      Schema.Add(APIPropertyDatatypeInfo)
      ' Datatype is likewise left without a ColumnName.
      Dim DatatypeInfo As New ObjectValuePropertyInfo
      With DatatypeInfo
        .Name = "Datatype"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Data Type"
        .Description = "This transient property displays the datatype."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      Schema.Add(DatatypeInfo)
      ' The schema becomes visible to the collection only once it is added here, after every
      ' property has been registered on it.
      Me.Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Resolves the concrete item type and prefers a public static PropertyDescriptors method on
    ''' it, including one inherited through FlattenHierarchy, and falls back to
    ''' TypeDescriptor.GetProperties when no such method exists.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Type As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetail))
      Dim Method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If Method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
      Else
        ' Invoke is called with no target and no arguments because the method being looked up is
        ' static and takes no parameters.
        Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class
End Namespace
