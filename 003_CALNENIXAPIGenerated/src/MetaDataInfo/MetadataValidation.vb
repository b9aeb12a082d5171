' Defines a metadata validation master business object and a collection of validation query items.
' The master keeps no fields of its own: each property reads or writes a named value through the
' inherited Getter and Setter. Its audit fields and child collections have getters only, and the
' String-suffixed properties turn text into code objects. The collection takes its list and item
' types from App.GetApiTypeForInterface in InitializeClass. InitializeSchema then maps each query
' property to a column of META_VALIDATION_QUERY, and that schema uses _ListInterface, so
' InitializeClass must run before it. Both classes supply PropertyDescriptors for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
''' <summary>
''' The MetadataValidationMaster class.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Metadata Validation Master")> _
Public Class MetadataValidationMaster
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IMetadataValidationMaster

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor; the base class does all initialisation.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Binds the object to its owning collection and passes Nothing as the row argument to the
    ''' two-argument base constructor.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)

        MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Forwards both the owning collection and a DataRow to the base constructor, which receives
    ''' any row-backed values.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Builds the object from a schema description instead of a container.
    ''' </summary>
    Public Sub New(Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Constructor with the standard SerializationInfo/StreamingContext signature, used when a
    ''' serialized instance is restored; the base class does the restoring.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Properties "

#Region " MODULE: MetaDataInfo "

    ''' <summary>
    ''' Names the collection type that holds masters, so base code working from an instance can find
    ''' its matching collection class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(MetadataValidationMasters)
        End Get
    End Property

    ''' <summary>
    ''' This code property displays the MetadataValidationMaster Validation Code:
    '''   <para>Data type:              String</para>
    '''   <para>Max length:             30</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property ValidationCode As API.Core.ICode Implements IMetadataValidationMaster.ValidationCode
        Get
            ' Getter returns an untyped value, so it is cast to ICode; a Nothing value stays
            ' Nothing through CType.
            Return CType(Getter("ValidationCode"), API.Core.ICode)
        End Get
        Set(value As Core.ICode)
            ' The key must match the one used by the getter, or a written value would not be read
            ' back.
            Setter("ValidationCode", value)
        End Set
    End Property

#Region " Parseable "

    ''' <summary>
    ''' Text form of ValidationCode, letting the code be read and set as a plain string, for example
    ''' from bound controls.
    ''' </summary>
    Public Property ValidationCodeString As String
        Get
            ' Reads the same "ValidationCode" field through the Getter overload that takes True,
            ' and converts the result with CStr.
            Return CStr(Getter("ValidationCode", True))
        End Get
        Set(value As String)
            ' Looks up the text in the List of the current ValidationCode instance and assigns the
            ' resulting code object through the ValidationCode setter, so parsing depends on the
            ' code already held.
            ValidationCode = ValidationCode.List(value).ToCodeObject
        End Set
    End Property

#End Region

    ''' <summary>
    ''' This string property displays the MetadataValidationMaster Validation Description:
    '''   <para>Data type:              String</para>
    '''   <para>Max length:             50</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property ValidationDescription As String Implements IMetadataValidationMaster.ValidationDescription
        Get
            ' CStr converts a Nothing value to Nothing rather than an empty string.
            Return CStr(Getter("ValidationDescription"))
        End Get
        Set(value As String)
            Setter("ValidationDescription", value)
        End Set
    End Property

    ''' <summary>
    ''' This string property displays the Table/View Name :
    '''   <para>Data type:              String</para>
    '''   <para>Max length:             30</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property TableViewName As String Implements IMetadataValidationMaster.TableViewName
        Get
            ' Name of the table or view the validation applies to; stored under the
            ' "TableViewName" key.
            Return CStr(Getter("TableViewName"))
        End Get
        Set(value As String)
            Setter("TableViewName", value)
        End Set
    End Property

    ''' <summary>
    ''' This code property displays the validation type:
    '''   <para>Data type:              String</para>
    '''   <para>Max length:             20</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property ValidationTypeCode As API.Core.ICode Implements IMetadataValidationMaster.ValidationTypeCode
        Get
            ' Same pattern as ValidationCode: the stored value is cast to ICode.
            Return CType(Getter("ValidationTypeCode"), API.Core.ICode)
        End Get
        Set(value As Core.ICode)
            Setter("ValidationTypeCode", value)
        End Set
    End Property

#Region " Parseable "

    Public Property ValidationTypeCodeString As String
        Get
            ' Text form of the validation type, read through the Getter overload that takes True.
            Return CStr(Getter("ValidationTypeCode", True))
        End Get
        Set(value As String)
            ' Resolves the text through the List of the current ValidationTypeCode and stores the
            ' resulting code object.
            ValidationTypeCode = ValidationTypeCode.List(value).ToCodeObject
        End Set
    End Property

#End Region

    ''' <summary>
    ''' This string property displays the Generated Sql:
    '''   <para>Data type:              String</para>
    '''   <para>Max length:             4000</para>
    '''   <para>Required:               False</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property GeneratedSql As String Implements IMetadataValidationMaster.GeneratedSql
        Get
            ' Holds generated SQL text; the doc comment marks it as optional, so it may come back
            ' as Nothing.
            Return CStr(Getter("GeneratedSql"))
        End Get
        Set(value As String)
            Setter("GeneratedSql", value)
        End Set
    End Property

    ''' <summary>
    ''' This numeric property displays the minimum value:
    '''   <para>Data type:              Decimal</para>
    '''   <para>Max length:             18</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property RangeLow As Decimal Implements IMetadataValidationMaster.RangeLow
        Get
            ' CDec turns a Nothing value into 0, so an unset lower bound reads as zero.
            Return CDec(Getter("RangeLow"))
        End Get
        Set(value As Decimal)
            Setter("RangeLow", value)
        End Set
    End Property

    ''' <summary>
    ''' This numeric property displays the maximum value:
    '''   <para>Data type:              Decimal</para>
    '''   <para>Max length:             18</para>
    '''   <para>Required:               True</para>
    '''   <para>Capitalization:         AllCapitalized</para>
    ''' </summary>
    Public Overridable Property RangeHigh As Decimal Implements IMetadataValidationMaster.RangeHigh
        Get
            ' Upper bound of the range, read and written the same way as RangeLow.
            Return CDec(Getter("RangeHigh"))
        End Get
        Set(value As Decimal)
            Setter("RangeHigh", value)
        End Set
    End Property

    ''' <summary>
    ''' Audit field with a getter only; callers cannot set who added the record through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IMetadataValidationMaster.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IMetadataValidationMaster.AddedOn
        Get
            ' CDate turns a Nothing value into the default Date.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Read-only audit field for the last modifier, stored under "ChangedBy".
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IMetadataValidationMaster.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IMetadataValidationMaster.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMetadataValidationMaster.ConcurrencyId
        Get
            ' Read-only concurrency value; CLng converts the stored value to Long.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Child collection returned through the Getter and cast to its interface; it has no setter, so
    ''' the reference cannot be replaced from outside.
    ''' </summary>
    Public Overridable ReadOnly Property Displays As IMetadataValidationDisplays Implements IMetadataValidationMaster.Displays
        Get
            Return CType(Getter("Displays"), IMetadataValidationDisplays)
        End Get
    End Property

    ''' <summary>
    ''' Child collection of validation queries, typed as IMetadataValidationQuerys, the interface
    ''' the collection class below implements.
    ''' </summary>
    Public Overridable ReadOnly Property Querys As IMetadataValidationQuerys Implements IMetadataValidationMaster.Querys
        Get
            Return CType(Getter("Querys"), IMetadataValidationQuerys)
        End Get
    End Property

    ''' <summary>
    ''' This Flag defines the Submitted/Unsubmitted
    '''   <para>Data type:              True/False</para>
    '''   <para>Required:               True</para>
    ''' </summary>
    Public Overridable Property SubmittedFlag As Boolean Implements IMetadataValidationMaster.SubmittedFlag
        Get
            ' CBool turns a Nothing value into False.
            Return CBool(Getter("SubmittedFlag"))
        End Get
        Set(value As Boolean)
            Setter("SubmittedFlag", value)
        End Set
    End Property

#End Region

#End Region

#Region " Methods "

#Region " MODULE: MetaDataInfo "

#Region " Property Descriptors "
    ''' <summary>
    ''' Returns the bindable properties of the concrete master type in a fixed display order.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' VB array bounds are inclusive, so info(12) holds thirteen names, indexes 0 to 12.
        Dim info(12) As String
        Dim attr(0) As Attribute, pa As System.ComponentModel.PropertyDescriptorCollection
        info(0) = "ValidationCode"
        info(1) = "ValidationDescription"
        info(2) = "TableViewName"
        info(3) = "ValidationTypeCode"
        info(4) = "GeneratedSql"
        info(5) = "RangeLow"
        info(6) = "RangeHigh"
        info(7) = "AddedBy"
        info(8) = "AddedOn"
        info(9) = "ChangedBy"
        info(10) = "ChangedOn"
        info(11) = "ConcurrencyId"
        info(12) = "SubmittedFlag"

        ' Only properties marked Bindable(True) are returned by the lookup below.
        attr(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the concrete class registered for IMetadataValidationMaster and reads its
        ' properties through the application's type cache.
        pa = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataValidationMaster)), attr)
        ' PropertyDescriptorCollection.Sort places the named properties first, in array order; any
        ' other bindable properties follow in default sorted order.
        Return pa.Sort(info)

    End Function
#End Region

#End Region

#End Region

End Class
#Region "MetadataValidation Collection class."

''' <summary>
''' The MetadataValidationQuery Collection class.
''' </summary>
<Serializable(), _
System.ComponentModel.ListBindable(True), _
System.ComponentModel.Bindable(True), _
System.ComponentModel.Description("A collection of MetadataValidationQuery objects.")> _
Public Class MetadataValidationQuerys
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetadataValidationQuerys

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes organisation and unit identifiers to the base collection.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection owned by a parent business object, as used for child collections
    ''' such as Querys.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region


#Region " Methods "

#Region " New "

    ''' <summary>
    ''' Sets the collection's identity and the list and item types the base collection uses to
    ''' create and cast items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty Name is replaced with the default, so a name that is already set is kept.
        If Name.Length = 0 Then
            Name = "MetadataValidationQuerys"
        End If

        CALNENIXNamespace = Enumerations.NamespaceEnum.MetaDataInfo
        _ListInterface = GetType(IMetadataValidationQuerys)
        ' The concrete list type is looked up from the interface rather than named directly.
        _ListType = App.GetApiTypeForInterface(_ListInterface)

        _ItemInterface = GetType(IMetadataValidationQuery)
        ' The concrete item type comes from App.GetApiTypeForInterface, so new items are instances
        ' of whatever class is registered for IMetadataValidationQuery.
        _ItemType = App.GetApiTypeForInterface(_ItemInterface)

    End Sub

#End Region

    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing when the index is out of range: with
    ''' three items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(nIndex As Integer) As API.MetaDataInfo.IMetadataValidationQuery Implements IMetadataValidationQuerys.Item

        Get

            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.MetaDataInfo.IMetadataValidationQuery)
            Else
                Return Nothing
            End If

        End Get

    End Property

    ''' <summary>
    ''' Loads the query rows that match one query id and one submitted state; these two properties
    ''' are the schema's key positions 1 and 2.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MetadataValidationQueryId As Long, SubmittedFlag As Boolean)

        ' Clears any earlier criteria so that repeated calls do not pile up filters.
        Filter.Reset()
        Filter.Add("MetadataValidationQueryId", CStr(MetadataValidationQueryId))

        ' The flag is passed as text: CStr(True) gives "True" and CStr(False) gives "False".
        Filter.Add("SubmittedFlag", CStr(SubmittedFlag))

        ' Runs the parameterless base Fill with the filter just built.
        Fill()

    End Sub

#Region " List Methods "

    ''' <summary>
    ''' Returns Count - 1 as the new item's index, which is correct only if the base Add appends at
    ''' the end.
    ''' </summary>
    Public Function Add(Item As IMetadataValidationQuery) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As IMetadataValidationQuery

        Return CType(MyBase.AddNew(), IMetadataValidationQuery)

    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and flags it as new; this method does not call Add
    ''' itself.
    ''' </summary>
    Public Function CreateNew() As IMetadataValidationQuery

        Dim obj As IBusinessObject = MyBase.BaseCreateNew()

        obj.IsNewObjectFlag = True
        Return CType(obj, IMetadataValidationQuery)

    End Function

    ''' <summary>
    ''' Typed wrapper that casts the item to IBusinessObject and hands it to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(Item As IMetadataValidationQuery)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds the schema that maps each query property to a column of META_VALIDATION_QUERY, with
    ''' its type, limits and captions, then registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oAddedBy As StringValuePropertyInfo
        Dim oAddedOn As DateValuePropertyInfo
        Dim oChangedBy As StringValuePropertyInfo
        Dim oChangedOn As DateValuePropertyInfo
        Dim oColumnName As StringValuePropertyInfo
        Dim oConcurrencyId As LongValuePropertyInfo
        Dim oConnectorCode As CodePropertyInfo
        Dim oFilterData As StringValuePropertyInfo
        Dim oMetadataValidationQueryId As LongValuePropertyInfo
        Dim oOperatorCode As CodePropertyInfo
        Dim oSchema As ISchema = New CALNENIX.API.Core.Schema()
        ' Uses _ListInterface, which InitializeClass sets; if that had not run yet, FullName would
        ' be read from Nothing and fail.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Metadata Validation Query"
        oSchema.TableName = "META_VALIDATION_QUERY"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        oMetadataValidationQueryId = New LongValuePropertyInfo()
        Dim oQueryOrder As IntegerValuePropertyInfo
        Dim oSubmittedFlag As BooleanValuePropertyInfo
        Dim oValidationCode As CodePropertyInfo
        With oMetadataValidationQueryId
            .Name = "MetadataValidationQueryId"
            .ColumnName = "META_VALIDATION_QUERY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Metadata Validation Query ID"
            .Description = "This value property displays the meta data validation query ID."
            .IsValueType = True
            .IsRequired = True
            ' First part of the key; SubmittedFlag is the second, matching the two criteria Fill
            ' uses.
            .KeyPosition = 1
            .MinValue = 0
            ' Allows ids from 0 to 999999999999, twelve digits at most.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oMetadataValidationQueryId)

        oColumnName = New StringValuePropertyInfo()
        With oColumnName
            .Name = "ColumnName"
            .ColumnName = "COLUMN_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Column Name"
            .Description = "This value property displays the name of the column."
            .IsValueType = True
            .IsRequired = True
            ' At most 30 characters, the same limit the master gives TableViewName.
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        oSchema.Add(oColumnName)

        oFilterData = New StringValuePropertyInfo()
        With oFilterData
            .Name = "FilterData"
            .ColumnName = "FILTER_DATA"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Filter Data"
            .Description = "This value property displays the filter data."
            .IsValueType = True
            ' Not required, unlike ColumnName, and limited to 50 characters.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(oFilterData)

        oQueryOrder = New IntegerValuePropertyInfo()
        With oQueryOrder
            .Name = "QueryOrder"
            .ColumnName = "QUERY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Query Order"
            .Description = "This value property displays the query order."
            .IsValueType = True
            .IsRequired = True
            ' Query order can be negative, ranging from -999 to 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SORT_ORDER"
        End With
        oSchema.Add(oQueryOrder)

        oAddedBy = New StringValuePropertyInfo()
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' Required and stored in capitals; ChangedBy below has the same length and
            ' capitalisation but is not required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCapitalized
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oAddedBy)

        oAddedOn = New DateValuePropertyInfo()
        With oAddedOn
            .Name = "AddedOn"
            ' Maps to the ADDDATE column; no capitalisation or length rule applies to dates.
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOn)

        oChangedBy = New StringValuePropertyInfo()
        With oChangedBy
            .Name = "ChangedBy"
            ' Maps to MODOPER; optional, 20 characters, capitalised.
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCapitalized
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oChangedBy)

        oChangedOn = New DateValuePropertyInfo()
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOn)

        oConcurrencyId = New LongValuePropertyInfo()
        With oConcurrencyId
            .Name = "ConcurrencyId"
            ' Same 0 to 999999999999 range as the query id, but not part of the key.
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyId)

        oSubmittedFlag = New BooleanValuePropertyInfo()
        With oSubmittedFlag
            .Name = "SubmittedFlag"
            .ColumnName = "SUBMITTED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Submitted"
            .Description = "This value property allows for the setting of the Submitted flag."
            .IsValueType = True
            ' Second key part; when unset the value defaults to False.
            .KeyPosition = 2
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oSubmittedFlag)

        oValidationCode = New CodePropertyInfo()
        With oValidationCode
            .Name = "ValidationCode"
            .ColumnName = "VALIDATION_CODE"
            .IsValueType = True
            ' A code property: its value is an AppCode chosen from the list named by the Subsystem
            ' and Type parameters below.
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Validation Method"
            .Description = "Validation Method"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "META", False))
            .Parameters.Add(New CodeParameter("Type", "VALIDATION", False))
        End With
        oSchema.Add(oValidationCode)

        ' Operator code, required like ValidationCode and drawn from the OPERATOR list of the META
        ' subsystem.
        oOperatorCode = New CodePropertyInfo()
        With oOperatorCode
            .Name = "OperatorCode"
            .ColumnName = "OPERATOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Operator"
            .Description = "Operator"
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "META", False))
            .Parameters.Add(New CodeParameter("Type", "OPERATOR", False))
        End With
        oSchema.Add(oOperatorCode)

        ' Connector code is the only code property here without IsRequired, so a query row may
        ' have no connector.
        oConnectorCode = New CodePropertyInfo()
        With oConnectorCode
            .Name = "ConnectorCode"
            .ColumnName = "CONNECTOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Connector"
            .Description = "Connector"
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "META", False))
            .Parameters.Add(New CodeParameter("Type", "CONNECTOR", False))
        End With
        oSchema.Add(oConnectorCode)

        ' The finished schema takes effect only once it is added to Schemas.
        Schemas.Add(oSchema)

    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Returns descriptors for the item type, preferring a public static PropertyDescriptors method
    ''' defined on that type or inherited from a base class.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim oMethod As System.Reflection.MethodInfo
        Dim oType As Type = App.GetAPITypeForInterface(GetType(IMetadataValidationQuery))
        ' FlattenHierarchy lets the search find public static methods that are inherited as well
        ' as those declared on the type.
        oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' Falls back to the standard TypeDescriptor properties when no such method exists.
        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        End If
        ' Invoke is called with Nothing as the target because the method is Shared, and with
        ' Nothing as the arguments because it takes none.
        Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

#End Region

#End Region


End Class

#End Region
End Namespace
