' Web page metadata is kept as two persisted business types: WebMetadataField, a single record
' whose properties all read and write named values through the base class's Getter and Setter, and
' WebMetadataTables, a collection that resolves its concrete list and item types, builds the
' schema mapping table properties to columns of WEB_META_TABLE, and loads rows filtered by table
' id. The collection's schema declares a Fields child list joined on WebMetadataTableId, with that
' value propagated from parent to child. Both types expose a shared PropertyDescriptors for data
' binding; the collection's version defers to the item type's own static method when one exists.
' Option Strict Off lets results such as mi.Invoke's Object and BaseCreateNew's IBusinessObject be
' returned as narrower declared types without explicit casts.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX
Imports CALNENIX.Enumerations

Namespace WebInfo

  '----------------------------------------------------------------------------
  '	Interface				: IWebMetadataField
  '	Implements				: IWebMetadataField
  ' This class is used to store web metadata field information.  It provides
  ' no other functionality.
  '----------------------------------------------------------------------------
  <Serializable(), Description("Web Metadata Field")> _
  Public Class WebMetadataField
    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.IWebMetadataField

#Region "Constructors"
    ''' <summary>
    ''' Every constructor only forwards to the base class, which holds the record's values; this one
    ''' creates a standalone field with no container.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing as the row attaches the field to a container without supplying existing
      ' data.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Used when a field is built from an already loaded DataRow belonging to the given
      ' container.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      ' Builds the field from an explicit schema instead of one obtained through a container.
      MyBase.New(Schema)
    End Sub
    ' Create a new instance of this dtype and deserialize the state.
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Called by the serialization infrastructure to rebuild the object; the base class restores
      ' all stored values from info.
      MyBase.New(info, context)
    End Sub
#End Region

    ' Determines the default container type.
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Tells the base class which collection type holds these fields when it needs to create or
        ' find one.
        Return GetType(WebMetadataFields)
      End Get
    End Property

    ''' <summary>
    ''' Each property stores its value under a string key; the key must match the property name
    ''' exactly, because PropertyDescriptors looks properties up by these same names.
    ''' </summary>
    Public Overridable Property WebMetadataTableId() As Long _
              Implements IWebMetadataField.WebMetadataTableId
      Get
        Return Getter("WebMetadataTableId")
      End Get
      Set(ByVal Value As Long)
        Setter("WebMetadataTableId", Value)
      End Set
    End Property

    Public Overridable Property WebMetadataObjectName() As String _
              Implements IWebMetadataField.WebMetadataObjectName
      Get
        Return Getter("WebMetadataObjectName")
      End Get
      Set(ByVal Value As String)
        Setter("WebMetadataObjectName", Value)
      End Set
    End Property

    Public Overridable Property ControlTypeCode() As ICode _
              Implements IWebMetadataField.ControlTypeCode
      Get
        Return Getter("ControlTypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("ControlTypeCode", Value)
      End Set
    End Property

    Public Property ControlTypeCodeString() As String _
              Implements IWebMetadataField.ControlTypeCodeString
      Get
        ' The second argument True asks Getter for a string form of the same stored
        ' ControlTypeCode value, so this property and ControlTypeCode share one underlying value.
        Return Getter("ControlTypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' The string is turned into a code object by looking it up through the current
        ' ControlTypeCode's List, then stored via the ControlTypeCode setter so it goes through
        ' the normal Setter path.
        ControlTypeCode = ControlTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ColumnName() As String _
              Implements IWebMetadataField.ColumnName
      Get
        Return Getter("ColumnName")
      End Get
      Set(ByVal Value As String)
        Setter("ColumnName", Value)
      End Set
    End Property

    Public Overridable Property RequiredFlag() As Boolean _
              Implements IWebMetadataField.RequiredFlag
      Get
        Return Getter("RequiredFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("RequiredFlag", Value)
      End Set
    End Property

    Public Overridable Property MaxLength() As Long _
              Implements IWebMetadataField.MaxLength
      Get
        Return Getter("MaxLength")
      End Get
      Set(ByVal Value As Long)
        Setter("MaxLength", Value)
      End Set
    End Property

    Public Overridable Property ValidationScript() As String _
              Implements IWebMetadataField.ValidationScript
      Get
        Return Getter("ValidationScript")
      End Get
      Set(ByVal Value As String)
        Setter("ValidationScript", Value)
      End Set
    End Property

    Public Overridable Property ValidationMessage() As String _
              Implements IWebMetadataField.ValidationMessage
      Get
        Return Getter("ValidationMessage")
      End Get
      Set(ByVal Value As String)
        Setter("ValidationMessage", Value)
      End Set
    End Property

    Public Overridable Property DatatypeCode() As ICode _
              Implements IWebMetadataField.DatatypeCode
      Get
        Return Getter("DatatypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("DatatypeCode", Value)
      End Set
    End Property

    Public Property DatatypeCodeString() As String _
              Implements IWebMetadataField.DatatypeCodeString
      Get
        ' Same pattern as ControlTypeCodeString: reads the DatatypeCode value in string form
        ' rather than as a separate stored value.
        Return Getter("DatatypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' Converts the text back into a code object via DatatypeCode.List and assigns it through
        ' the DatatypeCode property.
        DatatypeCode = DatatypeCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property RequiredFieldMessage() As String _
              Implements IWebMetadataField.RequiredFieldMessage
      Get
        Return Getter("RequiredFieldMessage")
      End Get
      Set(ByVal Value As String)
        Setter("RequiredFieldMessage", Value)
      End Set
    End Property

    Public Overridable Property ListSql() As String _
              Implements IWebMetadataField.ListSql
      Get
        Return Getter("ListSql")
      End Get
      Set(ByVal Value As String)
        Setter("ListSql", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setter, so callers can only read what was loaded into the
    ''' record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String _
        Implements IWebMetadataField.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date _
        Implements IWebMetadataField.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String _
        Implements IWebMetadataField.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date _
        Implements IWebMetadataField.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit values; callers cannot change it through this interface.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long _
        Implements IWebMetadataField.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    Public Overridable Property WidgetId() As Long _
              Implements IWebMetadataField.WidgetId
      Get
        Return Getter("WidgetId")
      End Get
      Set(ByVal Value As Long)
        Setter("WidgetId", Value)
      End Set
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Dim sPropertyList(16) declares indexes 0 through 16, which is 17 slots for the 17 names
      ' below; adding a name means raising the upper bound.
      Dim sPropertyList(16) As String
      Dim oAttributes(0) As System.Attribute
      Dim oDescriptors As System.ComponentModel.PropertyDescriptorCollection
      sPropertyList(0) = "WebMetadataTableId"
      sPropertyList(1) = "WebMetadataObjectName"
      sPropertyList(2) = "ControlTypeCode"
      sPropertyList(3) = "ColumnName"
      sPropertyList(4) = "RequiredFlag"
      sPropertyList(5) = "MaxLength"
      sPropertyList(6) = "ValidationScript"
      sPropertyList(7) = "ValidationMessage"
      sPropertyList(8) = "DatatypeCode"
      sPropertyList(9) = "RequiredFieldMessage"
      sPropertyList(10) = "ListSql"
      sPropertyList(11) = "AddedBy"
      sPropertyList(12) = "AddedOn"
      sPropertyList(13) = "ChangedBy"
      sPropertyList(14) = "ChangedOn"
      sPropertyList(15) = "ConcurrencyId"
      sPropertyList(16) = "WidgetId"
      ' Only properties carrying Bindable(True) are returned, so non-bindable members of the type
      ' are left out of the descriptors.
      oAttributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Properties are read from the concrete type registered for IWebMetadataField, so a
      ' registered subclass supplies its own property set.
      oDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebMetadataField)), oAttributes)
      ' Sort applies the given name order first and sorts any remaining descriptors, such as
      ' ControlTypeCodeString and DatatypeCodeString, alphabetically after them.
      Return oDescriptors.Sort(sPropertyList)
    End Function
  End Class

  '----------------------------------------------------------------------------
  '	Interface				: IWebMetadataTables
  '	Implements				: IWebMetadataTables
  ' This class represent tables in special web pages metadata schema. The
  ' metadata tables contain the column(field of web page ) information.
  '----------------------------------------------------------------------------
  <Serializable(), Description("A collection of WebMetadataTable objects."), _
   ListBindable(True), Bindable(True)> _
  Public Class WebMetadataTables
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebMetadataTables

#Region "Constructors"
    ''' <summary>
    ''' Constructors only forward to the base collection; InitializeClass then fills in its name and
    ''' types.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Creates a collection for the given organization and organization unit identifiers.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' Creates a named collection owned by the given parent object.
      MyBase.New(Name, ParentObject)
    End Sub
    ' Create a new instance of this dtype and deserialize the state.
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Rebuilds the collection during deserialization; the base class restores its state.
      MyBase.New(info, context)
    End Sub
#End Region

    Protected Overrides Sub InitializeClass()
      ' Sets a default name only when no constructor supplied one, so a name passed in with a
      ' parent object is kept.
      If Name.Length = 0 Then Name = "WebMetadataTables"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
      _ListInterface = GetType(IWebMetadataTables)
      ' The concrete list and item types are looked up through App from their interfaces, so a
      ' type registered for an interface is used in place of this class's default.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IWebMetadataTable)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    '----------------------------------------------------------------------------
    'Use: This returns a reference to a IWebMetadataTable if the supplied index is valid.
    '	bounds.
    '----------------------------------------------------------------------------
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IWebMetadataTable _
      Implements IWebMetadataTables.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing; with three items, index 3 or -1
        ' yields Nothing and index 2 yields the last item.
        If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), IWebMetadataTable)
        Return Nothing
      End Get
    End Property

    '----------------------------------------------------------------------------
    'Use: Fills the collection with the web metadata table of the given ID.
    'Pre: WebMetadataTableId : Web metadata table ID
    'Post: None.
    '----------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal WebMetadataTableId As System.Int64) _
                Implements IWebMetadataTables.Fill
      ' Clearing the filter first ensures that criteria left over from an earlier fill do not
      ' narrow this query.
      Filter.Reset()
      ' The id is stored as its string form, so 42 becomes the filter value "42".
      Filter.Add("WebMetadataTableId", CStr(WebMetadataTableId))
      ' The parameterless Fill runs the query using the filter just set.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IWebMetadataTable) As Integer _
          Implements IWebMetadataTables.Add
      MyBase.Add(Item)
      ' The returned index assumes Add appends at the end: with two items already present, the new
      ' one's index is 2.
      Return Count - 1
    End Function

    Public Overloads Function AddNew() As IWebMetadataTable _
        Implements IWebMetadataTables.AddNew
      Return MyBase.AddNew()
    End Function

    Public Overloads Function CreateNew() As IWebMetadataTable _
              Implements IWebMetadataTables.CreateNew
      ' BaseCreateNew builds the item, and marking it as new tells the base object it has no
      ' stored row yet.
      Dim oBusinessObject As IBusinessObject = BaseCreateNew()
      oBusinessObject.IsNewObjectFlag = True
      Return oBusinessObject
    End Function

    Public Overloads Sub Remove(ByVal Item As IWebMetadataTable) _
            Implements IWebMetadataTables.Remove
      MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
      ' One schema is built here and registered at the end; its name is the list interface's full
      ' name, and every property maps to a column of WEB_META_TABLE.
      Dim oSchema As ISchema = New Schema()
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Web Metadata Table"
      oSchema.TableName = "WEB_META_TABLE"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim oWebMetadataTableId As New LongValuePropertyInfo
      With oWebMetadataTableId
        .Name = "WebMetadataTableId"
        .ColumnName = "WEB_META_TABLE_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Web Metadata Table ID"
        .Description = "Web Metadata Table ID"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 makes this id the first part of the key; it is the only property in this
        ' schema given a key position.
        .KeyPosition = 1
        .DefaultValue = 0
        .MinValue = 0
        ' The id must stay between 0 and 999,999,999,999 and defaults to 0.
        .MaxValue = 999999999999
        ' Every property in this schema is declared ReadOnly, so none of the table's values are
        ' settable through the API.
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oWebMetadataTableId)

      Dim oWebPageName As New StringValuePropertyInfo
      With oWebPageName
        .Name = "WebPageName"
        .ColumnName = "WEB_PAGE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Web Page Name"
        .Description = "Web Page Name"
        .IsValueType = True
        .IsRequired = True
        ' Web page names may be up to 50 characters; the table name and alias columns below allow
        ' 30.
        .MaxLength = 50
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oWebPageName)

      Dim oTableName As New StringValuePropertyInfo
      With oTableName
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Table Name"
        .Description = "Table Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      oSchema.Add(oTableName)

      Dim oTableAlias As New StringValuePropertyInfo
      With oTableAlias
        .Name = "TableAlias"
        .ColumnName = "TABLE_ALIAS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Table Alias"
        .Description = "Table Alias"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      oSchema.Add(oTableAlias)

      Dim oPrioritySequence As New IntegerValuePropertyInfo
      With oPrioritySequence
        .Name = "PrioritySequence"
        .ColumnName = "PRIORITY_SEQUENCE"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Address Priority"
        .Description = "Address Priority"
        .IsValueType = True
        .DefaultValue = 0
        ' Priority runs from -99 to 99 and defaults to 0.
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "PRIORITY_SEQUENCE"
      End With
      oSchema.Add(oPrioritySequence)

      Dim oSqlQuery As New StringValuePropertyInfo
      With oSqlQuery
        .Name = "SqlQuery"
        .ColumnName = "SQL_QUERY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "SQL Query"
        .Description = "SQL Query"
        .IsValueType = True
        ' The stored query text is limited to 2000 characters and, unlike the names above, is not
        ' required.
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SQLSTATEMENT"
      End With
      oSchema.Add(oSqlQuery)

      Dim oActiveFlag As New BooleanValuePropertyInfo
      With oActiveFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Active"
        .Description = "Active"
        .IsValueType = True
        ' A table defaults to inactive when no value is stored.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oActiveFlag)

      Dim oAddedBy As New StringValuePropertyInfo
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' KeepAsIs keeps the user id's original capitalization; the same rule is applied to
        ' ChangedBy.
        .Capitalization = CapitalizationRuleEnum.KeepAsIs
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedBy)

      ' The added and changed timestamps carry no length or range limits, only the datetime type
      ' reference.
      Dim oAddedOn As New DateValuePropertyInfo
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOn)

      Dim oChangedBy As New StringValuePropertyInfo
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Modified By"
        .Description = "Modified By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.KeepAsIs
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedBy)

      Dim oChangedOn As New DateValuePropertyInfo
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Modified On"
        .Description = "Modified On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOn)

      Dim oConcurrencyId As New LongValuePropertyInfo
      ' Follows the same 0 to 999,999,999,999 range as the table id and defaults to 0.
      With oConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseField
        .Caption = "Concurrency ID"
        .Description = "Concurrency ID"
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oConcurrencyId)

      ' Fields is a child list property, not a database column, so it has no column name.
      Dim oFields As New ListPropertyInfo
      With oFields
        .Name = "Fields"
        .Type = GetType(CALNENIX.API.WebInfo.IWebMetadataFields)
        .PropertyType = PropertyTypeEnum.ChildList
        .Caption = ""
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebMetadataFields)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' The pair joins the parent's WebMetadataTableId to the child field's WebMetadataTableId
        ' and pushes the value from parent to child, so fields loaded or added under a table
        ' receive its id.
        .Relationship.Add(New RelationshipPair("WebMetadataTableId", "WebMetadataTableId", True, ValuePropogationFlags.ParentToChild))
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      oSchema.Add(oFields)

      ' The schema takes effect only once it is added to Schemas; everything built above is
      ' otherwise discarded.
      Schemas.Add(oSchema)
    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim oType As Type = App.GetAPITypeForInterface(GetType(IWebMetadataTable))
      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
      ' item type be found too.
      Dim mi As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' When found, the item type's own method is invoked with no target or arguments, giving the
      ' same ordered, bindable-only descriptors it produces.
      If mi IsNot Nothing Then Return mi.Invoke(Nothing, Nothing)
      ' Without such a method, TypeDescriptor returns all of the item type's properties, with no
      ' Bindable filter and no custom order.
      Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
    End Function
  End Class

End Namespace
