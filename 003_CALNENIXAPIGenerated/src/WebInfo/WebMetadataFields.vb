' Keeps a typed list of web metadata field records on top of BusinessObjectCollection, casting the
' base class's items to and from IWebMetadataField. InitializeClass sets the collection name and
' namespace, and it resolves the list and item interfaces to concrete types through
' App.GetAPITypeForInterface. InitializeSchema registers a schema for the WEB_META_FIELD table,
' giving each column's property name, type, limits and key position. Fill narrows a load to one
' metadata table and object name through the shared Filter, then defers to the base Fill.
' PropertyDescriptors gives binding code the item type's property descriptors.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo


''' <summary>
''' This class represents a collection of <see cref="WebMetadataField"/> objects.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of WebMetadataField objects.")> _
Public Class WebMetadataFields
    Inherits BusinessObjectCollection
    Implements API.WebInfo.IWebMetadataFields
  

    ''' <summary>
    ''' Adds nothing to construction, so the base class's parameterless constructor does all the
    ''' setup.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor.
    ''' </summary>
    Public Sub New(OrgId as string, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes the collection name and owning business object to the base. A name given here
    ''' survives InitializeClass, which only fills in a default when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that lets the serializer rebuild the collection through the
    ''' matching base constructor, as the Serializable attribute requires.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region "Initialization"

    Protected Overrides Sub InitializeClass()
        ' Supplies a default name only when none was set. This keeps a name that arrived through
        ' the (Name, ParentObject) constructor.
        If Name.Length = 0 Then Name = "WebMetadataFields"
        CALNENIXNamespace = NamespaceEnum.WebInfo
        ' InitializeSchema later reads _ListInterface.FullName for the schema name, so that method
        ' depends on this assignment having already run.
        _ListInterface = GetType(API.WebInfo.IWebMetadataFields)
        ' The interface is mapped to a concrete type at run time rather than named directly. The
        ' application object therefore decides which class backs IWebMetadataFields, and the same
        ' lookup resolves the item type below.
        _ListType = app.GetAPITypeFOrInterface(_ListInterface)
        _ItemInterface = GetType(API.WebInfo.IWebMetadataField)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#End Region


#Region "Collection Item Access"

    ''' <summary>
    ''' Returns the <see cref="WebMetadataField"/> instance at the specified index.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebMetadataField Implements API.WebInfo.IWebMetadataFields.Item
        Get
            ' Bounds check against the underlying Items list: with three items, indexes 0 to 2 are
            ' returned, while -1 or 3 fall through.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), API.WebInfo.IWebMetadataField)
            Else
                ' An out-of-range index yields Nothing instead of raising an exception, so callers
                ' must check the result.
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Fill"

    ''' <summary>
    ''' Fills the collection with a collection of <see cref="WebMetadataField"/> objects.
    ''' </summary>
    Public Overridable Overloads Sub Fill(WebMetadataTableId as long, WebMetadataObjectName As String)
        ' Clears criteria left by any earlier Fill so that only the two key values below restrict
        ' this load.
        Filter.Reset
        ' The filter takes strings, so the numeric table id is passed in its text form, for
        ' example 42 becomes "42".
        Filter.Add("WebMetadataTableId",CStr(WebMetadataTableId))
        Filter.Add("WebMetadataObjectName",WebMetadataObjectName)
        ' The parameterless base Fill performs the load using the criteria just placed on Filter.
        Fill()
    End Sub

#End Region


#Region "Collection Modification"

    ''' <summary>
    ''' Add an <see cref="WebMetadataField"/> instance to the collection.
    ''' </summary>
    Public Function Add(ByVal Item As API.WebInfo.IWebMetadataField) As Integer Implements API.WebInfo.IWebMetadataFields.Add

        ' Appends through the base collection, which accepts any item typed as IWebMetadataField.
        MyBase.Add(Item)
        ' The index is computed from the count after the add: adding to a collection that held two
        ' items returns 2.
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Create a new <see cref="WebMetadataField"/> instance and adds it to the collection.
    ''' </summary>
    Public Function AddNew() As API.WebInfo.IWebMetadataField Implements API.WebInfo.IWebMetadataFields.AddNew

        ' The base AddNew both creates the item and places it in the collection; this overload
        ' only narrows the return type.
        Return CType(MyBase.AddNew(), API.WebInfo.IWebMetadataField)

    End Function

    ''' <summary>
    ''' Create a new <see cref="WebMetadataField"/> object, but do not add it to the collection.
    ''' </summary>
    Public Function CreateNew() As API.WebInfo.IWebMetadataField Implements API.WebInfo.IWebMetadataFields.CreateNew

        ' BaseCreateNew builds an item of the resolved item type without inserting it. The caller
        ' must pass it to Add for it to become part of the collection.
        Dim oObj As IBusinessObject = MyBase.BaseCreateNew

        ' Marks the detached object as new before it is handed out.
        oObj.IsNewObjectFlag = True
        Return CType(oObj, API.WebInfo.IWebMetadataField)

    End Function

    ''' <summary>
    ''' Remove an <see cref="WebMetadataField"/> instance from the collection.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As API.WebInfo.IWebMetadataField) Implements API.WebInfo.IWebMetadataFields.Remove

        ' Shadows hides the base Remove behind this typed signature while still delegating the
        ' actual removal to it.
        MyBase.Remove(Item)

    End Sub

#End Region

    ''' <summary>
    ''' Initializes the schema collection.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' Initialize the schema collection
        Dim oSchema As ISchema = New Schema()
        ' The schema is named after the list interface's full name, so it depends on
        ' InitializeClass having set _ListInterface.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Web Metadata Field"
        ' Records map to the WEB_META_FIELD table, declared below as a table rather than another
        ' database object type.
        oSchema.TableName = "WEB_META_FIELD"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' WebMetadataTableId
        Dim oProperty As New LongValuePropertyInfo()
        With oProperty
            .Name = "WebMetadataTableId"
            .ColumnName = "WEB_META_TABLE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Web Metadata Table ID"
            .Description = "Web Metadata Table ID"
            .IsValueType = True
            .IsRequired = True
            ' WebMetadataTableId is the first part of the record key. Fill filters on this column
            ' together with the second key part, WebMetadataObjectName.
            .KeyPosition = 1
            .DefaultValue = 0
            .MinValue = 0
            ' Twelve nines caps the identifier at 999,999,999,999, well inside the Long range.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oProperty)

        ' WebMetadataObjectName
        Dim oProperty2 As New StringValuePropertyInfo()
        With oProperty2
            .Name = "WebMetadataObjectName"
            .ColumnName = "WEB_META_OBJECT_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Web Metadata Object Name"
            .Description = "Web Metadata Object Name"
            .IsValueType = True
            .IsRequired = True
            ' The second key position makes the object name part of the composite key alongside
            ' the table id.
            .KeyPosition = 2
            ' Object names are limited to 50 characters, while column names below are limited to
            ' 30.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(oProperty2)

        ' ColumnName
        Dim oProperty3 As New StringValuePropertyInfo()
        With oProperty3
            .Name = "ColumnName"
            .ColumnName = "COLUMN_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Column Name"
            .Description = "Column Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        oSchema.Add(oProperty3)

        ' RequiredFlag
        Dim oProperty4 As New BooleanValuePropertyInfo()
        With oProperty4
            .Name = "RequiredFlag"
            .ColumnName = "REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Required"
            .Description = "Required"
            .IsValueType = True
            ' A field is optional unless this flag is set, since it defaults to False.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oProperty4)

        ' MaxLength
        Dim oProperty5 As New LongValuePropertyInfo()
        With oProperty5
            .Name = "MaxLength"
            .ColumnName = "MAX_LENGTH"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Max Length"
            .Description = "Max Length"
            .IsValueType = True
            .DefaultValue = 0
            ' The range of plus or minus eighteen nines still fits in a Long, whose limit is about
            ' 9.22 × 10^18. MaxLength is therefore the only numeric column here that may be
            ' negative.
            .MinValue = -999999999999999999
            .MaxValue = 999999999999999999
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "numeric"
        End With
        oSchema.Add(oProperty5)

        ' ValidationScript
        Dim oProperty6 As New StringValuePropertyInfo()
        With oProperty6
            .Name = "ValidationScript"
            .ColumnName = "VALIDATION_SCRIPT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Validation Script"
            .Description = "Validation Script"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "varchar"
        End With
        oSchema.Add(oProperty6)

        ' ValidationMessage
        Dim oProperty7 As New StringValuePropertyInfo()
        With oProperty7
            .Name = "ValidationMessage"
            .ColumnName = "VALIDATION_MESSAGE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Validation Message"
            .Description = "Validation Message"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(oProperty7)

        ' RequiredFieldMessage
        Dim oProperty8 As New StringValuePropertyInfo()
        With oProperty8
            .Name = "RequiredFieldMessage"
            .ColumnName = "REQUIRED_FIELD_MESSAGE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Required Field Message"
            .Description = "Required Field Message"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(oProperty8)

        ' ListSql
        Dim oProperty9 As New StringValuePropertyInfo()
        With oProperty9
            .Name = "ListSql"
            .ColumnName = "LIST_SQL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "List SQL"
            .Description = "List SQL"
            .IsValueType = True
            ' ListSql is the only long text column, allowing up to 2000 characters, while the
            ' message and script columns stop at 50.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "SQLSTATEMENT"
        End With
        oSchema.Add(oProperty9)

        ' AddedBy
        Dim oProperty10 As New StringValuePropertyInfo()
        With oProperty10
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            ' AddedBy is required and stored upper-case, while the matching ChangedBy column below
            ' is optional.
            .IsRequired = True
            .MaxLength = 20
            ' Values are forced to all capitals, so differently cased spellings of the same user
            ' id are stored alike.
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty10)

        ' AddedOn
        Dim oProperty11 As New DateValuePropertyInfo()
        With oProperty11
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oProperty11)

        ' ChangedBy
        Dim oProperty12 As New StringValuePropertyInfo()
        With oProperty12
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Modified By"
            .Description = "Modified By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty12)

        ' ChangedOn
        Dim oProperty13 As New DateValuePropertyInfo()
        With oProperty13
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Modified On"
            .Description = "Modified On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "datetime"
        End With
        oSchema.Add(oProperty13)

        ' ConcurrencyId
        Dim oProperty14 As New LongValuePropertyInfo()
        With oProperty14
            ' ConcurrencyId shares the twelve-nine upper bound and zero default of the identifier
            ' columns.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Concurrency ID"
            .Description = "Concurrency ID"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oProperty14)

        ' WidgetId
        Dim oProperty15 As New LongValuePropertyInfo()
        With oProperty15
            ' WidgetId is not marked required, so its default of 0 applies when no widget is
            ' given.
            .Name = "WidgetId"
            .ColumnName = "WIDGET_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataMember
            .Caption = "Widget ID"
            .Description = "Widget ID"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.FriendAccess
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oProperty15)

        ' ControlTypeCode
        Dim oProperty16 As New CodePropertyInfo()
        With oProperty16
            .Name = "ControlTypeCode"
            .ColumnName = "CONTROL_TYPE_CODE"
            ' Unlike the value columns, this property is an application code of type AppCode, and
            ' it is required.
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AppCode)
            .Caption = "Control Type"
            .Description = "Control Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.FriendAccess
            ' The Subsystem "WEB" and Type "CONTROL_TYPE" parameters identify which set of
            ' application codes this column draws from.
            .Parameters.Add(New CodeParameter("Subsystem", "WEB", False))
            .Parameters.Add(New CodeParameter("Type", "CONTROL_TYPE", False))
        End With
        oSchema.Add(oProperty16)

        ' DatatypeCode
        Dim oProperty17 As New CodePropertyInfo()
        With oProperty17
            .Name = "DatatypeCode"
            .ColumnName = "DATATYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCode
            .Type = GetType(AppCode)
            .Caption = "Data Type"
            .Description = "Data Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.FriendAccess
            ' Uses the same WEB subsystem as the control type but the DATATYPE code type, so the
            ' two columns draw on separate code sets.
            .Parameters.Add(New CodeParameter("Subsystem", "WEB", False))
            .Parameters.Add(New CodeParameter("Type", "DATATYPE", False))
        End With
        oSchema.Add(oProperty17)

        ' Add schema to collection
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared, so binding code can get the item properties without an instance. It resolves the
    ''' concrete item type first and uses that type's own public static PropertyDescriptors method
    ''' when one exists.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim miMethod As Reflection.MethodInfo
        Dim oType As Type = app.GetAPITypeFOrInterface(GetType(API.WebInfo.IWebMetadataField))
        ' FlattenHierarchy includes public static members inherited from base classes, so a
        ' PropertyDescriptors method declared on an ancestor is found too.
        miMethod = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If miMethod Is Nothing Then
            ' When the item type has no such method, this falls back to the standard
            ' TypeDescriptor properties of the concrete type.
            Return TypeDescriptor.GetProperties(oType)
        Else
            ' The method is static and takes no arguments, so it is invoked with no target and no
            ' argument array, and its result is cast to the descriptor collection.
            Return CType(miMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function


End Class


End Namespace
