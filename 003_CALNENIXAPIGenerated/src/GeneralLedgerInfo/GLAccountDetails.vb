' Defines a typed collection of general ledger account detail items together with the schema that
' maps each item to a database table. InitializeClass sets the collection name and resolves the
' list and item interfaces to their concrete API types. InitializeSchema then builds the column
' mappings, the three-part key and a parent link to the account structure. Fill narrows loading to
' one key combination by rebuilding the filter before calling the base Fill. Add, AddNew,
' CreateNew, Remove and the indexer wrap the base collection with IGLAccountDetail casts, and
' PropertyDescriptors hands the descriptor lookup to the item type.
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo

<Serializable(), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.ListBindable(True),
 System.ComponentModel.Description("A collection of GLAccountDetail objects.")>
Public Class GLAccountDetails
  Inherits BusinessObjectCollection
  Implements IGLAccountDetails

#Region "Class Constructors"

  Public Sub New()
    'do not use Sub New() - use appropriate factory method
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

#Region "Class Init Methods"

  Protected Overrides Sub InitializeClass()
    ' A name supplied through the (Name, ParentObject) constructor is kept; only an empty name is
    ' replaced with the default.
    If Name.Length = 0 Then Name = "GLAccountDetails"

    CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo
    _ListInterface = GetType(IGLAccountDetails)
    ' Concrete list and item types come from the application's interface mapping, so a different
    ' implementation can be substituted without changing this class. _ListInterface must be set
    ' here before InitializeSchema reads its FullName.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IGLAccountDetail)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region "Class Custom Properties"


  ' Default item property
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IGLAccountDetail Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountDetails.Item
    Get
      ' Indexes outside 0 to Count - 1 return Nothing instead of throwing. With three items,
      ' indexes 0, 1 and 2 return items, while -1 or 3 return Nothing, so callers must check for
      ' Nothing.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), IGLAccountDetail)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region "Public Instance Methods"
  ''' <summary>
  ''' Fills the collection from the database based on the matching parent key values.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal SegmentNumber As Int64, ByVal SegmentValue As String)
    ' The filter is cleared first so that each call loads by exactly these three values, which are
    ' the three key columns declared in the schema.
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    ' The filter takes text values, so the Int64 segment number is converted first; 2 becomes "2".
    Filter.Add("SegmentNumber", CStr(SegmentNumber))
    Filter.Add("SegmentValue", SegmentValue)
    ' Calls the parameterless base Fill, which loads using the filter just built.
    Fill()
  End Sub
  ''' <summary>
  ''' Adds an item to the collection.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As IGLAccountDetail) As Integer
    MyBase.Add(Item)
    ' The returned index assumes the base Add appends at the end. With four items, the new one
    ' makes Count 5 and the method returns 4.
    Return Count - 1
  End Function

  Public Function AddNew() As IGLAccountDetail Implements IGLAccountDetails.AddNew
    Return CType(MyBase.AddNew(), IGLAccountDetail)
  End Function

  ''' <summary>
  ''' Allows the user to programatically create a new GLAccountDetail, cast as IGLAccountDetail.
  ''' </summary>
  Public Overloads Function CreateNew() As IGLAccountDetail
    Dim obj As IBusinessObject = BaseCreateNew()
    ' Unlike AddNew, which returns the base result as is, CreateNew sets IsNewObjectFlag on the
    ' created object before casting it.
    obj.IsNewObjectFlag = True
    Return CType(obj, IGLAccountDetail)
  End Function

  ''' <summary>
  ''' Removes an item from the collection.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As IGLAccountDetail)
    MyBase.Remove(Item)
  End Sub
#End Region

#Region "Schema Initialization"

  Protected Overrides Sub InitializeSchema()


    Dim ISchema As ISchema
    ISchema = New Schema
    ' The schema is named after the list interface's full name, so InitializeClass must already
    ' have set _ListInterface or this line fails.
    ISchema.Name = Me._ListInterface.FullName
    ISchema.ItemCaption = "GL Account Detail"
    ISchema.TableName = "FGL_ACCOUNT_DETAIL"
    ' The item maps to the FGL_ACCOUNT_DETAIL table, read as a table and not as a view.
    ISchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


    Dim OrganizationIdProperty As StringValuePropertyInfo
    OrganizationIdProperty = New StringValuePropertyInfo
    With OrganizationIdProperty
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' OrganizationId, SegmentNumber and SegmentValue hold key positions 1 to 3. These are the
      ' same three values Fill filters on, and all three are required.
      .KeyPosition = 1
      .MaxLength = 8
      ' Organization values are kept upper case and limited to 8 characters.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
      .IsAvailableforAdvancedSearch = True
    End With
    ISchema.Add(OrganizationIdProperty)


    Dim SegmentNumberProperty As LongValuePropertyInfo
    SegmentNumberProperty = New LongValuePropertyInfo
    With SegmentNumberProperty
      .Name = "SegmentNumber"
      .ColumnName = "SEGMENT_NO"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Segment Number"
      .Description = "This value property displays the segment number."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxValue = &HDE0B6B3A763FFFF
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "numeric"
      .IsAvailableforAdvancedSearch = True
    End With
    ISchema.Add(SegmentNumberProperty)


    Dim SegmentValueProperty As StringValuePropertyInfo
    SegmentValueProperty = New StringValuePropertyInfo
    With SegmentValueProperty
      .Name = "SegmentValue"
      .ColumnName = "SEGMENT_VALUE"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Segment Value"
      .Description = "This value property displays the segment value."
      .IsValueType = True
      .IsRequired = True
      ' Unlike the first two key parts, SegmentValue does not set IsReadOnly.OnUpdate, so it
      ' remains editable after the record exists; its limit is 32 characters.
      .KeyPosition = 3
      .MaxLength = 32
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "ACCOUNT_NO"
    End With
    ISchema.Add(SegmentValueProperty)


    Dim SegmentValueDescriptionProperty As StringValuePropertyInfo
    SegmentValueDescriptionProperty = New StringValuePropertyInfo
    With SegmentValueDescriptionProperty
      .Name = "SegmentValueDescription"
      .ColumnName = "SEGMENT_VALUE_DESCR"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Description"
      .Description = "This value property displays the segment value description."
      .IsValueType = True
      ' The description is required and limited to 50 characters.
      .IsRequired = True
      .MaxLength = 50
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    ISchema.Add(SegmentValueDescriptionProperty)


    Dim ActiveFlagProperty As BooleanValuePropertyInfo
    ActiveFlagProperty = New BooleanValuePropertyInfo
    With ActiveFlagProperty
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Active"
      .Description = "This value property allows the setting of the Active flag."
      .IsValueType = True
      ' New items start as active unless a value is supplied.
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    ISchema.Add(ActiveFlagProperty)


    Dim AddedByProperty As StringValuePropertyInfo
    AddedByProperty = New StringValuePropertyInfo
    With AddedByProperty
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      ' AddedBy is required while ChangedBy is not; both are upper-cased and limited to 20
      ' characters.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    ISchema.Add(AddedByProperty)


    Dim AddedOnProperty As DateValuePropertyInfo
    AddedOnProperty = New DateValuePropertyInfo
    With AddedOnProperty
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    ISchema.Add(AddedOnProperty)


    Dim ChangedByProperty As StringValuePropertyInfo
    ChangedByProperty = New StringValuePropertyInfo
    With ChangedByProperty
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the last person to modify the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    ISchema.Add(ChangedByProperty)


    Dim ChangedOnProperty As DateValuePropertyInfo
    ChangedOnProperty = New DateValuePropertyInfo
    With ChangedOnProperty
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    ISchema.Add(ChangedOnProperty)


    Dim ConcurrencyIdProperty As LongValuePropertyInfo
    ConcurrencyIdProperty = New LongValuePropertyInfo
    With ConcurrencyIdProperty
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = 0
      ' Concurrency IDs are bounded from 0 to 999999999999, that is, twelve digits.
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    ISchema.Add(ConcurrencyIdProperty)


    Dim GLAccountStructureProperty As ListPropertyInfo
    GLAccountStructureProperty = New ListPropertyInfo
    With GLAccountStructureProperty
      .Name = "GLAccountStructure"
      .Type = GetType(IGLAccountStructure)
      .PropertyType = Enumerations.PropertyTypeEnum.FlatListProperty
      .Caption = "GL Account Structure"
      .Description = "This list property displays the GL account structure."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IGLAccountStructures)
      .Relationship.MinOccurs = 0
      ' MinOccurs 0 and MaxOccurs 1 allow at most one related account structure per detail, and
      ' none at all is allowed.
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("SegmentNumber", "SegmentNumber", True, Enumerations.ValuePropogationFlags.None))
      ' The structure is the parent, matched on OrganizationId and SegmentNumber only. A detail
      ' keyed (ORG1, 2, any segment value) links to the structure keyed (ORG1, 2), so many details
      ' share one structure.
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
      .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    ISchema.Add(GLAccountStructureProperty)

    ' The schema takes effect only once it is added to Schemas, after all of its properties are in
    ' place.
    Schemas.Add(ISchema)
  End Sub

#End Region

#Region "Shared Property Descriptor Methods"
  ''' <summary>
  ''' Returns the schema describing properties and methods for the item type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim m As MethodInfo = Nothing
    Dim tp As System.Type = App.GetAPITypeForInterface(GetType(IGLAccountDetail))
    ' Looks for a public static PropertyDescriptors on the mapped item type; FlattenHierarchy also
    ' finds one declared on a base class.
    m = tp.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
    If m Is Nothing Then
      ' With no such method, the fallback is the standard TypeDescriptor listing for the type,
      ' with no bindable filter and no fixed order.
      Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
    Else
      ' The method is invoked as static (no target) with no arguments, and its result is cast to
      ' PropertyDescriptorCollection.
      Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class

End Namespace
