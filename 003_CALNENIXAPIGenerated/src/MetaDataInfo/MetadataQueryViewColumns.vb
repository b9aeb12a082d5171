' Holds a bindable, serializable collection of query view column items on top of
' BusinessObjectCollection and exposes it through the IMetadataQueryViewColumns interface.
' InitializeClass names the collection and resolves concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema then builds one Schema that maps
' each item property to a column of META_QUERY_VIEW_COLUMN, with ViewName and ColumnName as a
' two-part key. Fill(ViewName, ColumnName) loads rows by putting those two key values into the
' inherited Filter before the parameterless Fill runs. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap the base members and cast to IMetadataQueryViewColumn, while the shared
' PropertyDescriptors gives binding code the item class's properties without needing an instance.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

''' <summary>
''' The ListBindable and Bindable attributes let designers and data binding treat the collection as
''' a bindable list. Serializable works together with the serialization constructor further down, so
''' the collection can take part in binary serialization.
''' </summary>
<Serializable(), _
  System.ComponentModel.Description("A collection of MetadataQueryViewColumn objects."), _
  System.ComponentModel.ListBindable(True), _
  System.ComponentModel.Bindable(True)>
Public Class MetadataQueryViewColumns
    Inherits BusinessObjectCollection
    Implements IMetadataQueryViewColumns

#Region " Class Methods "

    ''' <summary>
    ''' All setup is left to the base constructor; this class adds nothing here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Organisation and organisation unit identifiers are passed straight to the base collection,
    ''' which scopes the collection with them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, _
               ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection that belongs to a parent business object. InitializeClass only
    ''' supplies a default name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute; the base class restores the
    ''' state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

    Protected Overrides Sub InitializeClass()

        ' Only an empty Name is replaced, so a name that has already been set is kept. Name must
        ' not be Nothing here, because its Length is read directly.
        If Name.Length = 0 Then
            Name = "MetadataQueryViewColumns"
        End If
        CALNENIXNamespace = NamespaceEnum.MetaDataInfo

        ' This must be set before InitializeSchema runs, because the schema takes its Name from
        ' _ListInterface.FullName. If InitializeSchema ran first, that read would hit Nothing.
        _ListInterface = GetType(IMetadataQueryViewColumns)
        ' The concrete list and item classes are looked up from their interfaces at run time, so
        ' the concrete types can change without changing this collection.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(IMetadataQueryViewColumn)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub


    ''' <summary>
    ''' Indexes outside the range give Nothing instead of an exception. With 3 items, indexes 0 to 2
    ''' return items, while -1 or 3 return Nothing. Because And is used, both comparisons are always
    ''' evaluated.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IMetadataQueryViewColumn Implements IMetadataQueryViewColumns.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IMetadataQueryViewColumn)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reset clears any earlier conditions, so repeated Fill calls do not add to the filter. The
    ''' filter names must match the schema property names ViewName and ColumnName, which together
    ''' form the table key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ViewName As String, ByVal ColumnName As String)
        Filter.Reset()
        Filter.Add("ViewName", ViewName)
        Filter.Add("ColumnName", ColumnName)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 read after the base Add. For example, adding to a collection that holds 2
    ''' items returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As IMetadataQueryViewColumn) As Integer Implements IMetadataQueryViewColumns.Add
        MyBase.Add(Item)
        Return MyBase.Count - 1
    End Function


    ''' <summary>
    ''' Delegates to the base AddNew. CType throws InvalidCastException if the object it returns
    ''' does not implement IMetadataQueryViewColumn.
    ''' </summary>
    Public Overloads Function AddNew() As IMetadataQueryViewColumn Implements IMetadataQueryViewColumns.AddNew
        Return CType(MyBase.AddNew(), IMetadataQueryViewColumn)
    End Function

    ''' <summary>
    ''' Goes through BaseCreateNew instead of the base AddNew and sets IsNewObjectFlag itself before
    ''' casting to the item interface.
    ''' </summary>
    Public Function CreateNew() As IMetadataQueryViewColumn Implements IMetadataQueryViewColumns.CreateNew
        Dim item As IBusinessObject

        item = BaseCreateNew()
        item.IsNewObjectFlag = True
        Return CType(item, IMetadataQueryViewColumn)
    End Function

    ''' <summary>
    ''' Removal is delegated to the base collection without any checks of its own.
    ''' </summary>
    Public Sub Remove(ByVal Item As IMetadataQueryViewColumn) Implements IMetadataQueryViewColumns.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for this collection. The typed locals are reused, but each property
    ''' gets a fresh New instance, so every object passed to oSchema.Add is distinct. The order of
    ''' the Add calls is the order of the properties in the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As ISchema
        Dim oInfoString As StringValuePropertyInfo
        Dim oInfoDate As DateValuePropertyInfo
        Dim oInfoCode As CodePropertyInfo
        Dim oChild As ListPropertyInfo
        Dim oInfoInteger As IntegerValuePropertyInfo
        Dim oInfoLong As LongValuePropertyInfo

        ' The schema is keyed by the list interface's full name and maps to a plain table, not a
        ' view.
        oSchema = New Schema

        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Metadata Query View Column"
        oSchema.TableName = "META_QUERY_VIEW_COLUMN"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "ViewName"
            .ColumnName = "VIEW_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "View Name"
            .Description = "This value property displays the name of the view."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 here and KeyPosition 2 on ColumnName form the composite key (ViewName,
            ' ColumnName). Fill filters on the same pair, and the SavedQueryDetails relationship
            ' uses it as well.
            .KeyPosition = 1
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        oSchema.Add(oInfoString)

        ' ColumnName is the second key part and is required. Its TypeRef is a plain SQL type name,
        ' while the other string properties use named domains.
        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "ColumnName"
            .ColumnName = "COLUMN_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Column Name"
            .Description = "This value property displays the name of the column."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(oInfoString)

        ' ColumnCaption is optional, because IsRequired is never set, and it is limited to 30
        ' characters.
        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "ColumnCaption"
            .ColumnName = "COLUMN_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Column Caption"
            .Description = "This value property displays the caption for the column."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oSchema.Add(oInfoString)

        ' This is declared inline, unlike the other property infos. It is the only Boolean
        ' property and it is not required.
        Dim oInfoBoolean As New BooleanValuePropertyInfo
        With oInfoBoolean
            .Name = "DisplayRequiredFlag"
            .ColumnName = "DISPLAY_REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Display Required"
            .Description = "This value property allows for the setting of the Display Required flag."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oInfoBoolean)

        oInfoInteger = New IntegerValuePropertyInfo
        With oInfoInteger
            .Name = "ColumnSize"
            .ColumnName = "COLUMN_SIZE"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Column Size"
            .Description = "This value property displays the size of the column."
            .IsValueType = True
            .IsRequired = True
            ' ColumnSize accepts -9999 to 9999, so negative sizes pass the range check.
            .MinValue = -9999
            .MaxValue = 9999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        oSchema.Add(oInfoInteger)

        oInfoInteger = New IntegerValuePropertyInfo
        With oInfoInteger
            .Name = "DisplayOrder"
            .ColumnName = "DISPLAY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Display Order"
            .Description = "This value property displays the order that the information will display."
            .IsValueType = True
            .IsRequired = True
            ' DisplayOrder and QueryOrder share the SORT_ORDER domain and the range -999 to 999,
            ' and both are required.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SORT_ORDER"
        End With
        oSchema.Add(oInfoInteger)

        oInfoInteger = New IntegerValuePropertyInfo
        With oInfoInteger
            .Name = "QueryOrder"
            .ColumnName = "QUERY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Query Order"
            .Description = "This value property displays the query order."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SORT_ORDER"
        End With
        oSchema.Add(oInfoInteger)

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            ' ListSql and DefaultValue allow up to 2000 characters, much more than the 30 allowed
            ' for name fields.
            .Name = "ListSql"
            .ColumnName = "LIST_SQL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List SQL"
            .Description = "This value property displays the list SQL."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SQLSTATEMENT"
        End With
        oSchema.Add(oInfoString)

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "DefaultValue"
            .ColumnName = "DEFAULT_VALUE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Default Value"
            .Description = "This value property displays the default value."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_TEST_DATA"
        End With
        oSchema.Add(oInfoString)

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            ' The audit fields map to ADDOPER, ADDDATE, MODOPER and MODDATE. Only AddedBy is
            ' required, and both user fields are upper-cased and capped at 20 characters.
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oInfoString)

        ' AddedOn is not marked required, even though AddedBy is.
        oInfoDate = New DateValuePropertyInfo
        With oInfoDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oInfoDate)

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oInfoString)

        oInfoDate = New DateValuePropertyInfo
        With oInfoDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oInfoDate)

        ' ConcurrencyId is a Long because its maximum, 999,999,999,999, is far beyond Integer's
        ' 2,147,483,647. Its MinValue of 0 rules out negative values.
        oInfoLong = New LongValuePropertyInfo
        With oInfoLong
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oInfoLong)

        ' SearchViewName and SearchViewColumn are optional 30-character strings that both use the
        ' TABLE_VIEW_NAME domain.
        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "SearchViewName"
            .ColumnName = "SEARCH_VIEW_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Search View Name"
            .Description = "This value property displays the search view name."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        oSchema.Add(oInfoString)

        oInfoString = New StringValuePropertyInfo
        With oInfoString
            .Name = "SearchViewColumn"
            .ColumnName = "SEARCH_VIEW_COLUMN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Search View Column Name"
            .Description = "This value property displays the search view column name."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        oSchema.Add(oInfoString)

        ' Code properties are typed as AppCode. Their Subsystem and Type parameters pick the code
        ' list: DatatypeCode uses APP/DATATYPE, while ControltypeCode uses the META subsystem. All
        ' four code properties are required.
        oInfoCode = New CodePropertyInfo
        With oInfoCode
            .Name = "DatatypeCode"
            .ColumnName = "DATATYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeData
            .Type = GetType(AppCode)
            .Caption = "Data Type"
            .Description = "Data Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "DATATYPE", False))
        End With
        oSchema.Add(oInfoCode)

        oInfoCode = New CodePropertyInfo
        With oInfoCode
            .Name = "ControltypeCode"
            .ColumnName = "CONTROLTYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeData
            .Type = GetType(AppCode)
            .Caption = "Control Type"
            .Description = "Control Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "META", False))
            .Parameters.Add(New CodeParameter("Type", "CONTROLTYPE", False))
        End With
        oSchema.Add(oInfoCode)

        oInfoCode = New CodePropertyInfo
        With oInfoCode
            .Name = "OperatorCode"
            .ColumnName = "OPERATOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeData
            .Type = GetType(AppCode)
            .Caption = "Operator"
            .Description = "Operator"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "OPERATOR", False))
        End With
        oSchema.Add(oInfoCode)

        oInfoCode = New CodePropertyInfo
        With oInfoCode
            .Name = "ConvertCaseCode"
            .ColumnName = "CONVERT_CASE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeData
            .Type = GetType(AppCode)
            .Caption = "Convert Case"
            .Description = "Convert Case"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "CONVERT_CASE", False))
        End With
        oSchema.Add(oInfoCode)

        ' SavedQueryDetails is a child list, not a column, so it has no ColumnName and IsValueType
        ' is False. It is loaded as a collection related to this item through the two key fields.
        oChild = New ListPropertyInfo
        With oChild
            .Name = "SavedQueryDetails"
            .Type = GetType(IMetadataSavedQueryDetails)
            .PropertyType = PropertyTypeEnum.ObjectList
            .Caption = ""
            .Description = "This list property displays the details for a saved query."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IMetadataSavedQueryDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each RelationshipPair maps a parent property to the child property of the same name,
            ' so ViewName and ColumnName line up with the key of this schema.
            .Relationship.Add(New RelationshipPair("ViewName", "ViewName", True, ValuePropogationFlags.Always))
            .Relationship.Add(New RelationshipPair("ColumnName", "ColumnName", True, ValuePropogationFlags.Always))
            .Relationship.RelationshipType = RelationshipTypeEnum.CollectionLoad
            .AccessModifier = AccessModifiers.Public
        End With
        oSchema.Add(oChild)

        ' The schema is registered only after every property has been added to it.
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared, so binding code can get property descriptors without an instance. It resolves the
    ''' concrete item class on its own instead of using _ItemType.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim classType As Type = App.GetAPITypeForInterface(GetType(IMetadataQueryViewColumn))
        Dim method As System.Reflection.MethodInfo
        ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method that is
        ' declared on a base class of the item class.
        method = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' If the item class has no such method, the descriptors come from standard TypeDescriptor
        ' reflection over the class.
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
        Else
            ' The method is static, so it is invoked with no target and no arguments, and its
            ' result is cast to the descriptor collection.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
