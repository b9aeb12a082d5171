' Defines two business-object types: a single query view column, and a collection of query view
' security records. Column properties read and write named values through the inherited Getter and
' Setter, and each code-valued property also has a string twin that converts through the code's
' List. The collection resolves its concrete list and item types from interfaces in
' InitializeClass. InitializeSchema then maps its properties to columns of
' META_QUERY_VIEW_SECURITY, and Fill loads rows by setting a filter on the four key values. Both
' types expose PropertyDescriptors so bound views can get their properties.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
'--------------------------------------------------------------------------
' Component: MetadataQueryViewColumn
' Description: This class provides the properties for the Metadata Query View Column object.
'--------------------------------------------------------------------------
<Serializable(), Description("Metadata Query View Column")> Public Class MetadataQueryViewColumn
    Inherits BusinessObject
    Implements IMetadataQueryViewColumn

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Every constructor forwards straight to the matching BusinessObject constructor. This
    ''' overload passes Nothing as the row, so the object starts with no backing DataRow of its own.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Passes the serialization data to the base so a serialized instance can be rebuilt; it has
    ''' the signature the runtime looks for on types that do their own serialization.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports the collection type that holds instances of this class, so the base can tie an item
    ''' to its container type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(MetadataQueryViewColumns)
        End Get
    End Property
    ''' <summary>
    ''' Plain string properties read a value by its property name through Getter and convert it with
    ''' CStr. The setter hands the same name to Setter, so the name string must match the one used
    ''' on the get side.
    ''' </summary>
    Public Overridable Property ViewName As String Implements IMetadataQueryViewColumn.ViewName
        Get
            Return CStr(Getter("ViewName"))
        End Get
        Set(value As String)
            Setter("ViewName", value)
        End Set
    End Property
    Public Overridable Property ColumnName As String Implements IMetadataQueryViewColumn.ColumnName
        Get
            Return CStr(Getter("ColumnName"))
        End Get
        Set(value As String)
            Setter("ColumnName", value)
        End Set
    End Property
    Public Overridable Property ColumnCaption As String Implements IMetadataQueryViewColumn.ColumnCaption
        Get
            Return CStr(Getter("ColumnCaption"))
        End Get
        Set(value As String)
            Setter("ColumnCaption", value)
        End Set
    End Property
    ''' <summary>
    ''' CBool turns a stored Nothing into False rather than throwing, so an unset flag reads as not
    ''' required.
    ''' </summary>
    Public Overridable Property DisplayRequiredFlag As Boolean Implements IMetadataQueryViewColumn.DisplayRequiredFlag
        Get
            Return CBool(Getter("DisplayRequiredFlag"))
        End Get
        Set(value As Boolean)
            Setter("DisplayRequiredFlag", value)
        End Set
    End Property
    ''' <summary>
    ''' DirectCast passes Nothing through but throws InvalidCastException if the stored value is not
    ''' an ICode.
    ''' </summary>
    Public Overridable Property DatatypeCode As ICode Implements IMetadataQueryViewColumn.DatatypeCode
        Get
            Return DirectCast(Getter("DatatypeCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("DatatypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Getter is called for the same DatatypeCode value with a second argument of True, and that
    ''' result is converted with CStr. The setter looks the text up in the current DatatypeCode's
    ''' List and turns the match into a code object. It then assigns through DatatypeCode, so the
    ''' write still goes through Setter under the name DatatypeCode.
    ''' </summary>
    Public Property DatatypeCodeString As String Implements IMetadataQueryViewColumn.DatatypeCodeString
        Get
            Return CStr(Getter("DatatypeCode", True))
        End Get
        Set(value As String)
            DatatypeCode = DatatypeCode.List(value).ToCodeObject
        End Set
    End Property
    Public Overridable Property ControltypeCode As ICode Implements IMetadataQueryViewColumn.ControltypeCode
        Get
            Return DirectCast(Getter("ControltypeCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ControltypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as DatatypeCodeString: the string form and the ICode form share the single
    ''' stored ControltypeCode value.
    ''' </summary>
    Public Property ControltypeCodeString As String Implements IMetadataQueryViewColumn.ControltypeCodeString
        Get
            Return CStr(Getter("ControltypeCode", True))
        End Get
        Set(value As String)
            ControltypeCode = ControltypeCode.List(value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' CInt turns a stored Nothing into 0, so an unset size reads as zero.
    ''' </summary>
    Public Overridable Property ColumnSize As Integer Implements IMetadataQueryViewColumn.ColumnSize
        Get
            Return CInt(Getter("ColumnSize"))
        End Get
        Set(value As Integer)
            Setter("ColumnSize", value)
        End Set
    End Property
    Public Overridable Property OperatorCode As ICode Implements IMetadataQueryViewColumn.OperatorCode
        Get
            Return DirectCast(Getter("OperatorCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("OperatorCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Setting this text replaces OperatorCode with the code object found in OperatorCode.List for
    ''' that text; reading it returns the string form of the same stored value.
    ''' </summary>
    Public Property OperatorCodeString As String Implements IMetadataQueryViewColumn.OperatorCodeString
        Get
            Return CStr(Getter("OperatorCode", True))
        End Get
        Set(value As String)
            OperatorCode = OperatorCode.List(value).ToCodeObject
        End Set
    End Property
    Public Overridable Property ConvertCaseCode As ICode Implements IMetadataQueryViewColumn.ConvertCaseCode
        Get
            Return DirectCast(Getter("ConvertCaseCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ConvertCaseCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Shares the stored ConvertCaseCode value with the ICode property above. Setting either one
    ''' changes what both return.
    ''' </summary>
    Public Property ConvertCaseCodeString As String Implements IMetadataQueryViewColumn.ConvertCaseCodeString
        Get
            Return CStr(Getter("ConvertCaseCode", True))
        End Get
        Set(value As String)
            ConvertCaseCode = ConvertCaseCode.List(value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' DisplayOrder and QueryOrder are kept as two separate integers, so a column can hold one
    ''' position for display and another for the query.
    ''' </summary>
    Public Overridable Property DisplayOrder As Integer Implements IMetadataQueryViewColumn.DisplayOrder
        Get
            Return CInt(Getter("DisplayOrder"))
        End Get
        Set(value As Integer)
            Setter("DisplayOrder", value)
        End Set
    End Property
    Public Overridable Property QueryOrder As Integer Implements IMetadataQueryViewColumn.QueryOrder
        Get
            Return CInt(Getter("QueryOrder"))
        End Get
        Set(value As Integer)
            Setter("QueryOrder", value)
        End Set
    End Property
    Public Overridable Property ListSql As String Implements IMetadataQueryViewColumn.ListSql
        Get
            Return CStr(Getter("ListSql"))
        End Get
        Set(value As String)
            Setter("ListSql", value)
        End Set
    End Property
    Public Overridable Property DefaultValue As String Implements IMetadataQueryViewColumn.DefaultValue
        Get
            Return CStr(Getter("DefaultValue"))
        End Get
        Set(value As String)
            Setter("DefaultValue", value)
        End Set
    End Property
    ''' <summary>
    ''' The audit properties from here to ConcurrencyId have no setter in this class; their values
    ''' come only from what Getter returns.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IMetadataQueryViewColumn.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get

    End Property
    ''' <summary>
    ''' CDate turns a stored Nothing into the default Date value rather than throwing.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IMetadataQueryViewColumn.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get

    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements IMetadataQueryViewColumn.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get

    End Property
    Public Overridable ReadOnly Property ChangedOn As Date Implements IMetadataQueryViewColumn.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get

    End Property
    ''' <summary>
    ''' CLng turns a stored Nothing into 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMetadataQueryViewColumn.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get

    End Property
    Public Overridable Property SearchViewName As String Implements IMetadataQueryViewColumn.SearchViewName
        Get
            Return CStr(Getter("SearchViewName"))
        End Get
        Set(value As String)
            Setter("SearchViewName", value)
        End Set
    End Property
    Public Overridable Property SearchViewColumn As String Implements IMetadataQueryViewColumn.SearchViewColumn
        Get
            Return CStr(Getter("SearchViewColumn"))
        End Get
        Set(value As String)
            Setter("SearchViewColumn", value)
        End Set
    End Property
    ''' <summary>
    ''' This read-only property is not named in PropertyDescriptors. Neither are the *CodeString
    ''' properties. Their place in the sorted result depends on the Sort call.
    ''' </summary>
    Public Overridable ReadOnly Property SavedQueryDetails As IMetadataSavedQueryDetails Implements IMetadataQueryViewColumn.SavedQueryDetails
        Get
            Return DirectCast(Getter("SavedQueryDetails"), IMetadataSavedQueryDetails)
        End Get

    End Property

    ''' <summary>
    ''' Names the bindable properties in a fixed order and fetches descriptors for the concrete type
    ''' mapped from IMetadataQueryViewColumn. It then sorts the descriptors by that order.
    ''' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and the
    ''' remaining properties after them alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim arrProperty As String()
        Dim arrAttribute As Attribute()
        Dim Descriptors As PropertyDescriptorCollection
        ' ReDim takes an upper bound, so 19 gives 20 slots (0 to 19), one for each assignment
        ' below. Adding a name means raising this bound as well.
        ReDim arrProperty(19)
        ReDim arrAttribute(0)


        arrProperty(0) = "ViewName"
        arrProperty(1) = "ColumnName"
        arrProperty(2) = "ColumnCaption"
        arrProperty(3) = "DisplayRequiredFlag"
        arrProperty(4) = "DatatypeCode"
        arrProperty(5) = "ControltypeCode"
        arrProperty(6) = "ColumnSize"
        arrProperty(7) = "OperatorCode"
        arrProperty(8) = "ConvertCaseCode"
        arrProperty(9) = "DisplayOrder"
        arrProperty(10) = "QueryOrder"
        arrProperty(11) = "ListSql"
        arrProperty(12) = "DefaultValue"
        arrProperty(13) = "AddedBy"
        arrProperty(14) = "AddedOn"
        arrProperty(15) = "ChangedBy"
        arrProperty(16) = "ChangedOn"
        arrProperty(17) = "ConcurrencyId"
        arrProperty(18) = "SearchViewName"
        arrProperty(19) = "SearchViewColumn"
        ' The single attribute in the filter is BindableAttribute(True), passed to
        ' TypeCache.GetProperties together with the concrete type.
        arrAttribute(0) = New BindableAttribute(True)
        Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataQueryViewColumn)), arrAttribute)
        Return Descriptors.Sort(arrProperty)
    End Function
End Class

''' <summary>
''' Typed collection of query view security records. The typed members cast between
''' IMetaDataQueryViewSecurity and the base IBusinessObject, and InitializeClass and
''' InitializeSchema supply the type and table metadata the base collection uses.
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of Meta Data Query View Security objects")> Public Class MetaDataQueryViewSecurities
    Inherits BusinessObjectCollection
    Implements IMetaDataQueryViewSecurities

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Forwards the organization and org unit identifiers to the base collection constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Falls back to a default collection name when none was given. The interface fields are each
    ''' assigned before GetAPITypeForInterface reads them, and _ListInterface must be set before
    ''' InitializeSchema runs, because the schema name is taken from its FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "MetaDataQueryViewSecurities"
        End If
        CALNENIXNamespace = NamespaceEnum.MetaDataInfo
        _ListInterface = GetType(IMetaDataQueryViewSecurities)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IMetaDataQueryViewSecurity)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing. For example, with 3
    ''' items, indexes -1 and 3 give Nothing and index 2 gives the last item. The And operator
    ''' evaluates both comparisons, which only read values.
    ''' </summary>
    Default ReadOnly Property Item(nIndex As Integer) As IMetaDataQueryViewSecurity Implements IMetaDataQueryViewSecurities.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IMetaDataQueryViewSecurity)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The four filter names match the schema properties with KeyPosition 1 to 4, so one call
    ''' narrows by the full key. The filter is reset before the values are added, and the base Fill
    ''' runs only after all four are in place.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserGroup As String, ViewName As String) Implements IMetaDataQueryViewSecurities.Fill
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("UserGroup", UserGroup)
        Filter.Add("ViewName", ViewName)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 as read after the base Add. For example, a collection of 2 items that
    ''' grows to 3 returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As IMetaDataQueryViewSecurity) As Integer Implements IMetaDataQueryViewSecurities.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Count - 1
    End Function

    ''' <summary>
    ''' Casts the base AddNew result to the typed interface; DirectCast throws if the base returns
    ''' an object that does not implement it.
    ''' </summary>
    Public Overloads Function AddNew() As IMetaDataQueryViewSecurity Implements IMetaDataQueryViewSecurities.AddNew
        Return DirectCast(MyBase.AddNew(), IMetaDataQueryViewSecurity)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this path calls BaseCreateNew and then sets IsNewObjectFlag to True on the
    ''' result before returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As IMetaDataQueryViewSecurity Implements IMetaDataQueryViewSecurities.CreateNew
        Dim BO As IBusinessObject = MyBase.BaseCreateNew
        BO.IsNewObjectFlag = True
        Return DirectCast(BO, IMetaDataQueryViewSecurity)
    End Function

    Public Overloads Sub Remove(Item As IMetaDataQueryViewSecurity) Implements IMetaDataQueryViewSecurities.Remove
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds one schema for table META_QUERY_VIEW_SECURITY. It holds four required string key
    ''' properties in key positions 1 to 4, followed by the audit columns, and is registered with
    ''' the collection at the end. Each property info maps a property name to its database column
    ''' and sets its length, case and requirement rules.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Global.CALNENIX.API.Core.Schema
        Dim Property_OrganizationId As StringValuePropertyInfo
        Dim Property_OrganizationUnitId As StringValuePropertyInfo
        Dim Property_UserGroup As StringValuePropertyInfo
        Dim Property_ViewName As StringValuePropertyInfo
        Dim Property_AddedBy As StringValuePropertyInfo
        Dim Property_AddedOn As DateValuePropertyInfo
        Dim Property_ChangedBy As StringValuePropertyInfo
        Dim Property_ChangedOn As DateValuePropertyInfo
        Dim Property_ConcurrencyId As LongValuePropertyInfo

        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Meta Data Query View Security"

        Schema.TableName = "META_QUERY_VIEW_SECURITY"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' First key part: required, at most 8 characters, held in upper case; OrganizationUnitId
        ' below follows the same rules as the second key part.
        Property_OrganizationId = New StringValuePropertyInfo
        With Property_OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."

            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1

            .MaxLength = 8

            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "ORG"
        End With
        Schema.Add(Property_OrganizationId)
        Property_OrganizationUnitId = New StringValuePropertyInfo
        With Property_OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."

            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2

            .MaxLength = 8

            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "ORG"
        End With
        Schema.Add(Property_OrganizationUnitId)
        ' Third key part; it allows up to 30 characters instead of 8.
        Property_UserGroup = New StringValuePropertyInfo
        With Property_UserGroup
            .Name = "UserGroup"
            .ColumnName = "USER_GROUP"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Group"
            .Description = "This value property displays the user group."

            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3

            .MaxLength = 30

            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "GROUP_CODE"
        End With
        Schema.Add(Property_UserGroup)
        ' Fourth key part, up to 60 characters. No capitalization rule is set here, unlike the
        ' other three key properties.
        Property_ViewName = New StringValuePropertyInfo
        With Property_ViewName
            .Name = "ViewName"
            .ColumnName = "VIEW_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "View Name"
            .Description = "This value property displays the name of the view."

            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4

            .MaxLength = 60

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "META_TABLE_NAME"
        End With
        Schema.Add(Property_ViewName)
        ' AddedBy and AddedOn are marked required, while ChangedBy and ChangedOn below are not.
        Property_AddedBy = New StringValuePropertyInfo
        With Property_AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."

            .IsValueType = True
            .IsRequired = True

            .MaxLength = 20

            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "USER_ID"
        End With
        Schema.Add(Property_AddedBy)
        Property_AddedOn = New DateValuePropertyInfo
        With Property_AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."

            .IsValueType = True
            .IsRequired = True

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "datetime"
        End With
        Schema.Add(Property_AddedOn)
        Property_ChangedBy = New StringValuePropertyInfo
        With Property_ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."

            .IsValueType = True

            .MaxLength = 20

            .Capitalization = CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "USER_ID"
        End With
        Schema.Add(Property_ChangedBy)
        Property_ChangedOn = New DateValuePropertyInfo
        With Property_ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."

            .IsValueType = True

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "datetime"
        End With
        Schema.Add(Property_ChangedOn)
        ' Defaults to 0 and is bounded to plus or minus 999999999999, twelve nines on each side.
        Property_ConcurrencyId = New LongValuePropertyInfo
        With Property_ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."

            .IsValueType = True
            .IsRequired = True

            .DefaultValue = 0
            .MinValue = -999999999999L
            .MaxValue = 999999999999L

            .AccessModifier = AccessModifiers.Construction
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(Property_ConcurrencyId)

        ' The finished schema is added to the collection's Schemas only after every property has
        ' been added to it.
        Schemas.Add(Schema)
    End Sub
    ''' <summary>
    ''' Finds the concrete item type and looks for a public shared PropertyDescriptors method on it.
    ''' FlattenHierarchy lets a shared method inherited from a base class be found too. If one
    ''' exists, it is invoked with no instance and no arguments, so an ordered list like the one on
    ''' MetadataQueryViewColumn is reused. Otherwise the code falls back to
    ''' TypeDescriptor.GetProperties for the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim TheType As Type
        Dim MI As System.Reflection.MethodInfo

        TheType = App.GetAPITypeForInterface(GetType(IMetaDataQueryViewSecurity))
        MI = TheType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If MI Is Nothing Then
            Return TypeDescriptor.GetProperties(TheType)
        End If
        Return DirectCast(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
End Class
End Namespace
