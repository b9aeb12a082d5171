' Two framework business objects in the MetaDataInfo namespace are defined here:
' MetadataControlEvent, an item whose properties read and write named fields through the base
' Getter and Setter, and MetadataDbChangeHistories, a collection mapped to the
' META_DB_CHANGE_HISTORY table. The collection resolves its list and item interfaces to concrete
' API types in InitializeClass. InitializeSchema then builds the column schema from those types,
' and Fill queries by key through the shared Filter. Both classes supply a Shared
' PropertyDescriptors for data binding: the item returns an ordered, bindable-only set, while the
' collection asks the resolved item type for its descriptors through reflection.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MetaDataInfo
  '''<summary>
  ''' Metadata Control Event
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Metadata Control Event")> _
  Public Class MetadataControlEvent
    Inherits BusinessObject
    Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvent

#Region " Constructors "
    ''' <summary>
    ''' No explicit MyBase.New call, so Visual Basic calls the base class's parameterless
    ''' constructor implicitly.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the item is tied to its collection without a backing DataRow
    ''' from the caller.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the item to an existing row of the containing collection, keeping the container and
    ''' the row together.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates the item against a given schema without a containing collection.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor called by the .NET runtime when it rebuilds a Serializable object;
    ''' all restoring of state is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names the collection type that holds this item, so the framework pairs this class with
    ''' MetadataControlEvents.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MetadataControlEvents)
      End Get
    End Property

    ''' <summary>
    ''' Each property stores its value under a string key through the base Getter and Setter. The
    ''' key must match the name in PropertyDescriptors, so renaming a property means changing both
    ''' strings. CType turns a Nothing value into Nothing for strings.
    ''' </summary>
    Public Overridable Property FormName As String
      Get
        Return CType(Getter("FormName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("FormName", Value)
      End Set
    End Property

    Public Overridable Property ControlName As String
      Get
        Return CType(Getter("ControlName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ControlName", Value)
      End Set
    End Property

    ''' <summary>
    ''' CType of Nothing gives 0 here. A stored value that cannot convert to Integer, such as DBNull
    ''' or a Long above Integer.MaxValue, throws at read time.
    ''' </summary>
    Public Overridable Property ControlIndex As Integer
      Get
        Return CType(Getter("ControlIndex"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("ControlIndex", Value)
      End Set
    End Property

    Public Overridable Property ParentForm As String
      Get
        Return CType(Getter("ParentForm"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ParentForm", Value)
      End Set
    End Property

    Public Overridable Property ControleventCode As String
      Get
        Return CType(Getter("ControleventCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ControleventCode", Value)
      End Set
    End Property

    Public Overridable Property EventScript As String
      Get
        Return CType(Getter("EventScript"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EventScript", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter in this class, so
    ''' callers can read them but cannot assign them through this API.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' CType of Nothing to Date yields Date.MinValue rather than an error.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit fields. It is converted to Long, so an empty value reads as 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' Only this flag and the editable descriptive fields have setters. Reading an empty value
    ''' returns False.
    ''' </summary>
    Public Overridable Property SubmittedFlag As Boolean
      Get
        Return CType(Getter("SubmittedFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("SubmittedFlag", Value)
      End Set
    End Property


    ''' <summary>
    ''' Shadows hides a base Shared member of the same name, so a call through this class returns
    ''' the ordered, bindable-only set built here.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attrs(0) As Attribute
      ' A Visual Basic array bound is the highest index, so (11) gives twelve slots, one per name
      ' below. Adding a property means raising the bound and adding its name.
      Dim PropertyNames(11) As String

      PropertyNames(0) = "FormName"
      PropertyNames(1) = "ControlName"
      PropertyNames(2) = "ControlIndex"
      PropertyNames(3) = "ParentForm"
      PropertyNames(4) = "ControleventCode"
      PropertyNames(5) = "EventScript"
      PropertyNames(6) = "AddedBy"
      PropertyNames(7) = "AddedOn"
      PropertyNames(8) = "ChangedBy"
      PropertyNames(9) = "ChangedOn"
      PropertyNames(10) = "ConcurrencyId"
      PropertyNames(11) = "SubmittedFlag"


      ' The single BindableAttribute(True) is the attribute set passed to GetProperties,
      ' restricting the result to properties that carry it.
      attrs(0) = New System.ComponentModel.BindableAttribute(True)

      ' Descriptors come from the concrete API type registered for the interface rather than from
      ' this class. PropertyDescriptorCollection.Sort with a name array puts the listed names
      ' first, in array order (FormName, ControlName, …, SubmittedFlag), and then sorts any
      ' remaining properties alphabetically.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvent)), attrs).Sort(PropertyNames)
    End Function

  End Class

  '''<summary>
  ''' A collection of <see cref="CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory">IMetadataDbChangeHistory</see> objects.
  ''' </summary>
  <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of MetadataDbChangeHistory objects.")> _
  Public Class MetadataDbChangeHistories
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistories

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards to BusinessObjectCollection. The Name constructor supplies
    ''' the name that InitializeClass keeps if it is non-empty.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The organisation and organisation-unit identifiers are handed to the base collection
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used for a named collection owned by a parent object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor for rebuilding a Serializable collection; state is restored
    ''' entirely by the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Sets the four type fields that the rest of this class reads. InitializeSchema uses
    ''' _ListInterface.FullName, so that field must be assigned before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced; a name given through the constructor is kept. Name.Length
      ' requires Name to be non-Nothing at this point.
      If Name.Length = 0 Then
        Name = "MetadataDbChangeHistories"
      End If

      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo

      _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistories)
      ' The API type for an interface comes from App, so a different registered implementation
      ' changes the concrete list and item types without changing this class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to 2
    ''' return items, while 3 or -1 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory
      Get
        If (nIndex >= 0 And nIndex < Items.Count) Then
          Return CType(Items(nIndex), CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Reset clears any conditions left from earlier calls, so the parameterless Fill queries on
    ''' this key value alone.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MetadataDbChangeHistoryId As Long)
      Filter.Reset()
      Filter.Add("MetadataDbChangeHistoryId", MetadataDbChangeHistoryId)
      Fill()
    End Sub

    ''' <summary>
    ''' The returned index assumes the base Add appends at the end. With four items, adding one
    ''' makes Count 5, so 4 is returned.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory) As Integer
      MyBase.Add(Item)
      Return Count - 1
    End Function

    ''' <summary>
    ''' The cast throws InvalidCastException if the base returns an object that does not implement
    ''' the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory
      Return CType(MyBase.AddNew(), CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory)
    End Function

    ''' <summary>
    ''' The object is flagged as new before it is returned. The IBusinessObject is converted to the
    ''' item interface implicitly, which fails at run time if the created type does not implement
    ''' it.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory
      Dim obj As IBusinessObject = BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return obj
    End Function

    ''' <summary>
    ''' Typed overload that narrows the accepted argument to the item interface before delegating to
    ''' the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory)
      MyBase.Remove(Item)
    End Sub

#End Region

    ''' <summary>
    ''' Builds one Schema that maps each property name to its database column, .NET type, caption,
    ''' length or numeric range, and type reference. It is registered in Schemas only after all
    ''' properties are added. MetadataDbChangeHistoryId is the only property given a KeyPosition, so
    ''' the key is that single column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim AddedByProperty As StringValuePropertyInfo
      Dim AddedOnProperty As DateValuePropertyInfo
      Dim ChangedByProperty As StringValuePropertyInfo
      Dim ChangedOnProperty As DateValuePropertyInfo
      Dim ColumnNameProperty As StringValuePropertyInfo
      Dim ConcurrencyIdProperty, MetadataDbChangeHistoryIdProperty As LongValuePropertyInfo
      Dim NewColumnPrecisionProperty As IntegerValuePropertyInfo
      Dim NewColumnRequiredProperty As StringValuePropertyInfo
      Dim NewColumnSizeProperty As IntegerValuePropertyInfo
      Dim NewColumnTypeProperty As StringValuePropertyInfo
      Dim OldColumnPrecisionProperty As IntegerValuePropertyInfo
      Dim OldColumnRequiredProperty As StringValuePropertyInfo
      Dim OldColumnSizeProperty As IntegerValuePropertyInfo
      Dim OldColumnTypeProperty As StringValuePropertyInfo
      Dim impl As ISchema

      ' The schema is named after the list interface's full name, which depends on InitializeClass
      ' having already set _ListInterface.
      impl = New Schema()
      impl.Name = _ListInterface.FullName
      impl.ItemCaption = "Metadata Db Change History"
      impl.TableName = "META_DB_CHANGE_HISTORY"
      impl.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' The key ranges from 0 to 999999999999, twelve digits, which fits easily in Int64. It is
      ' also the column Fill filters on.
      MetadataDbChangeHistoryIdProperty = New LongValuePropertyInfo()
      Dim TableNameProperty As StringValuePropertyInfo
      With MetadataDbChangeHistoryIdProperty
        .Name = "MetadataDbChangeHistoryId"
        .ColumnName = "META_DB_CHANGE_HISTORY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Metadata dB Change History ID"
        .Description = "This value property displays the Meta Data Database Change History ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      impl.Add(MetadataDbChangeHistoryIdProperty)

      ' TableName and ColumnName are both required and limited to 30 characters, with the
      ' TABLE_VIEW_NAME type reference.
      TableNameProperty = New StringValuePropertyInfo()
      With TableNameProperty
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Table Name"
        .Description = "This value property displays the table's name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      impl.Add(TableNameProperty)

      ColumnNameProperty = New StringValuePropertyInfo()
      With ColumnNameProperty
        .Name = "ColumnName"
        .ColumnName = "COLUMN_NAME"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Column Name"
        .Description = "This value property displays the name of the column."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      impl.Add(ColumnNameProperty)

      ' Unlike TableName and ColumnName, none of the old and new column descriptors sets
      ' IsRequired. The type text is limited to 10 characters.
      OldColumnTypeProperty = New StringValuePropertyInfo()
      With OldColumnTypeProperty
        .Name = "OldColumnType"
        .ColumnName = "OLD_COLUMN_TYPE"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Old Column Type"
        .Description = "This value property displays the old column type."
        .IsValueType = True
        .MaxLength = 10
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      impl.Add(OldColumnTypeProperty)

      ' Sizes use a range symmetric around zero, from -999999 to 999999, with the
      ' CONTROL_SIZE_POSITION type reference. The new-side size repeats the same limits.
      OldColumnSizeProperty = New IntegerValuePropertyInfo()
      With OldColumnSizeProperty
        .Name = "OldColumnSize"
        .ColumnName = "OLD_COLUMN_SIZE"
        .Type = GetType(System.Int32)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Old Column Size"
        .Description = "This value property displays the old column size."
        .IsValueType = True
        .MinValue = -999999
        .MaxValue = 999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONTROL_SIZE_POSITION"
      End With
      impl.Add(OldColumnSizeProperty)

      ' Precision allows -9999 to 9999, with the numeric type reference. NewColumnPrecision uses
      ' the same bounds.
      OldColumnPrecisionProperty = New IntegerValuePropertyInfo()
      With OldColumnPrecisionProperty
        .Name = "OldColumnPrecision"
        .ColumnName = "OLD_COLUMN_PRECISION"
        .Type = GetType(System.Int32)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Old Column Precision"
        .Description = "This value property displays the old column's precision."
        .IsValueType = True
        .MinValue = -9999
        .MaxValue = 9999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      impl.Add(OldColumnPrecisionProperty)

      ' The required markers are single-character strings with the YES_NO type reference, not
      ' Boolean properties.
      OldColumnRequiredProperty = New StringValuePropertyInfo()
      With OldColumnRequiredProperty
        .Name = "OldColumnRequired"
        .ColumnName = "OLD_COLUMN_REQUIRED"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Old Column Required"
        .Description = "This value property displays whether the old column was required."
        .IsValueType = True
        .MaxLength = 1
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      impl.Add(OldColumnRequiredProperty)

      NewColumnTypeProperty = New StringValuePropertyInfo()
      With NewColumnTypeProperty
        .Name = "NewColumnType"
        .ColumnName = "NEW_COLUMN_TYPE"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "New Column Type"
        .Description = "This value property displays the new column type."
        .IsValueType = True
        .MaxLength = 10
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      impl.Add(NewColumnTypeProperty)

      NewColumnSizeProperty = New IntegerValuePropertyInfo()
      With NewColumnSizeProperty
        .Name = "NewColumnSize"
        .ColumnName = "NEW_COLUMN_SIZE"
        .Type = GetType(System.Int32)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "New Column Size"
        .Description = "This value property displays the new column size."
        .IsValueType = True
        .MinValue = -999999
        .MaxValue = 999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONTROL_SIZE_POSITION"
      End With
      impl.Add(NewColumnSizeProperty)

      NewColumnPrecisionProperty = New IntegerValuePropertyInfo()
      With NewColumnPrecisionProperty
        .Name = "NewColumnPrecision"
        .ColumnName = "NEW_COLUMN_PRECISION"
        .Type = GetType(System.Int32)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "New Column Precision"
        .Description = "This value property displays the new column's precision."
        .IsValueType = True
        .MinValue = -9999
        .MaxValue = 9999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      impl.Add(NewColumnPrecisionProperty)

      NewColumnRequiredProperty = New StringValuePropertyInfo()
      With NewColumnRequiredProperty
        .Name = "NewColumnRequired"
        .ColumnName = "NEW_COLUMN_REQUIRED"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "New Column Required"
        .Description = "This value property displays whether the new column is required."
        .IsValueType = True
        .MaxLength = 1
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      impl.Add(NewColumnRequiredProperty)

      ' The audit properties map to the ADDOPER, ADDDATE, MODOPER and MODDATE columns. Of the
      ' four, only AddedBy is marked required. Both user fields are limited to 20 characters and
      ' use the All capitalization rule.
      AddedByProperty = New StringValuePropertyInfo()
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      impl.Add(AddedByProperty)

      AddedOnProperty = New DateValuePropertyInfo()
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      impl.Add(AddedOnProperty)

      ChangedByProperty = New StringValuePropertyInfo()
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      impl.Add(ChangedByProperty)

      ChangedOnProperty = New DateValuePropertyInfo()
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      impl.Add(ChangedOnProperty)

      ' The concurrency value uses the same 0 to 999999999999 Int64 range as the key, but has its
      ' own CONCURRENCY_ID type reference.
      ConcurrencyIdProperty = New LongValuePropertyInfo()
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Text
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      impl.Add(ConcurrencyIdProperty)

      Schemas.Add(impl)
    End Sub

    ''' <summary>
    ''' Looks up a public Shared PropertyDescriptors on the resolved item type. FlattenHierarchy
    ''' lets a Shared member inherited from a base class also match. Invoke takes Nothing for both
    ''' the target and the arguments because the method is static and takes no parameters.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim type As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory))
      Dim methInfo As Reflection.MethodInfo
      methInfo = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the item type has no such method, TypeDescriptor.GetProperties returns all its
      ' properties, with no Bindable filtering and no custom ordering.
      If methInfo Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(type)
      Else
        Return CType(methInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
