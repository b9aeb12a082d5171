' Defines a bindable, serializable collection and its item type for marketing map function detail
' records stored in table MKT_MAP_FUNCTION_DETAIL. The collection's InitializeClass sets a default
' name and resolves the concrete list and item classes from their interfaces through [Global].App.
' InitializeSchema then builds one schema that describes each column's type, bounds, length and
' required flag, and it depends on _ListInterface already being set. Each item property reads and
' writes through Getter and Setter, using a string name that matches a Name in that schema. The
' collection's shared PropertyDescriptors finds the item type's own shared PropertyDescriptors by
' reflection, and the item's version returns its bindable descriptors in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MarketingInfo

' *** BusinessObjectCollection ***

<Serializable()>
<System.ComponentModel.Bindable(True)>
<ListBindable(True)>
<System.ComponentModel.Description("A collection of MarketingMapFunctionDetail objects.")>
Public Class MarketingMapFunctionDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails

#Region "Constructors"

    ''' <summary>
    ''' Creates the collection with no organization or parent context passed to the base.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hands the organization and organization-unit identifiers to the base collection unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a caller-chosen name and parent to the base. A name that is non-empty when
    ''' InitializeClass runs is kept instead of the default.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor. All state is restored by the base class, because this type
    ''' declares no fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " InitializeClass Method "

    ''' <summary>
    ''' Sets identity and type information for the collection. _ListInterface must be assigned here
    ''' before InitializeSchema runs, because the schema is named after its FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name given to the constructor survives.
        If Name.Length = 0 Then
            Name = "MarketingMapFunctionDetails"
        End If

        CALNENIXNamespace = NamespaceEnum.MarketingInfo
		_ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails)
        ' Resolves the concrete list class from the interface through the application's mapping,
        ' not from a fixed class.
        _ListType=[Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)
        ' _ItemType holds whatever class the application maps to IMarketingMapFunctionDetail,
        ' which need not be MarketingMapFunctionDetail itself.
        _ItemType=[Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Implements " 

#Region " Item Property  "

    ''' <summary>
    ''' Typed, bounds-checked indexer. With 3 items, indexes 0 to 2 return the item cast to the
    ''' interface, and -1 or 3 return Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Fill Method "

    ''' <summary>
    ''' Loads the records for one detail id. The filter is reset first so that conditions from an
    ''' earlier query are not combined with this one. For example, Fill(42) leaves one condition,
    ''' MarketingMapFunctionDetailId = "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MarketingMapFunctionDetailId As Long) Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.Fill
       Filter.Reset()
       ' The filter takes string values, so the Long id is converted with CStr.
       Filter.Add("MarketingMapFunctionDetailId", CStr(MarketingMapFunctionDetailId))
       ' Runs the parameterless Fill, which uses the filter just built.
       Fill()
    End Sub

#End Region

#Region " Add Method "

    ''' <summary>
    ''' Adds an existing item and returns its index as Count - 1 after the base add, which is the
    ''' last position. With 2 items beforehand it returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Add = Count - 1
    End Function

#End Region

#Region " AddNew Method "

    ''' <summary>
    ''' Lets the base create the new entry, then casts it to the item interface. The cast throws if
    ''' the base object does not implement that interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.AddNew
       Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)
    End Function
    
#End Region

#Region " CreateNew Method "

    ''' <summary>
    ''' Builds a new item from BaseCreateNew and sets IsNewObjectFlag on it before returning it as
    ''' the item interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.CreateNew
       Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
       Obj.IsNewObjectFlag = True
       Return CType(Obj, CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)
    End Function

#End Region

#Region " Remove Method "

    ''' <summary>
    ''' Casts to IBusinessObject so that the base collection's Remove overload handles the item.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail) Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetails.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#End Region

#Region " InitializeSchema "

    ''' <summary>
    ''' Describes the table layout. It creates one Schema named after the list interface, adds one
    ''' property entry per column in a fixed order, and registers the schema at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Elem As PropertyInfo
        Dim Schema As ISchema

        Schema = New Schema()
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Marketing Map Function Detail"
        Schema.TableName = "MKT_MAP_FUNCTION_DETAIL"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


' Key column at KeyPosition 1, required. Its range 0 to 999999999999 allows at most 12 digits,
' which matches the item property's "maximum length of 12" description.
Elem = New LongValuePropertyInfo
        With CType(Elem, LongValuePropertyInfo)
            .Name = "MarketingMapFunctionDetailId"
            .ColumnName = "MKT_MAP_FUNCTION_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Map Function Detail ID"
            .Description = "This value property displays the map function detail ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(Elem)


       ' Required string of at most 12 characters.
       Elem = New StringValuePropertyInfo
        With CType(Elem, StringValuePropertyInfo)
            .Name = "MarketingMapFunctionId"
            .ColumnName = "MKT_MAP_FUNCTION_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Map Function ID"
            .Description = "This value property displays the map function ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "varchar"
        End With
        Schema.Add(Elem)


       ' No IsRequired is set here, so this 40-character string is optional.
       Elem = New StringValuePropertyInfo
        With CType(Elem, StringValuePropertyInfo)
            .Name = "SourceData"
            .ColumnName = "SOURCE_DATA"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Source Data"
            .Description = "This value property displays the source data."
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "varchar"
        End With
        Schema.Add(Elem)


       ' The bounds ±9999999999999.99 allow 13 integer digits plus 2 decimals, which is 15 digits
       ' in total and matches the item's "maximum length of 15 and a precision of 2".
       Elem = New DecimalValuePropertyInfo
        With CType(Elem, DecimalValuePropertyInfo)
            .Name = "SourceLowValue"
            .ColumnName = "SOURCE_LOW_VALUE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Value Low"
            .Description = "This value property displays the source's low value."
            .IsValueType = True
            .MinValue = - 9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(Elem)


       ' Uses the same bounds and AMOUNT type reference as SourceLowValue.
       Elem = New DecimalValuePropertyInfo
        With CType(Elem, DecimalValuePropertyInfo)
            .Name = "SourceHighValue"
            .ColumnName = "SOURCE_HIGH_VALUE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Value High"
            .Description = "This value property displays the source's high value."
            .IsValueType = True
            .MinValue = - 9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(Elem)


       ' Required, at most 20 characters, with an uppercase capitalization rule. The item exposes
       ' it read-only, so callers cannot set it through the interface.
       Elem = New StringValuePropertyInfo
        With CType(Elem, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "USER_ID"
        End With
        Schema.Add(Elem)


       ' A date column with no range limits. It is read-only on the item.
       Elem = New DateValuePropertyInfo
        With CType(Elem, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "datetime"
        End With
        Schema.Add(Elem)


       ' Same shape as AddedBy except that it is not required, since a record that has never been
       ' modified has no modifier.
       Elem = New StringValuePropertyInfo
        With CType(Elem, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "USER_ID"
        End With
        Schema.Add(Elem)


       Elem = New DateValuePropertyInfo
        With CType(Elem, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "datetime"
        End With
        Schema.Add(Elem)


       ' Same numeric range as the key but not required. The item exposes it read-only.
       Elem = New LongValuePropertyInfo
        With CType(Elem, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(Elem)


       ' Required string of at most 24 characters. It is the only writable field besides the id,
       ' source data and low and high values.
       Elem = New StringValuePropertyInfo
        With CType(Elem, StringValuePropertyInfo)
            .Name = "MappedValue"
            .ColumnName = "MAPPED_VALUE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Mapped Value"
            .Description = "This value property displays the mapped value."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.AssemblyGet
            .TypeRef = "varchar"
        End With
        Schema.Add(Elem)


       ' Has no ColumnName, so it maps to no table column. The item serves it from the
       ' _MappedValueList field rather than through Getter.
       Elem = New ObjectValuePropertyInfo
        With CType(Elem, ObjectValuePropertyInfo)
            .Name = "MappedValueList"
            .Type = GetType(ICodeList)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Mapped Value List"
            .Description = "This transient property displays the mapped value list."
            .IsValueType = True
            .AccessModifier = AccessModifiers.AssemblyGet
        End With
        Schema.Add(Elem)


        ' Registers the finished schema. Without this call, the entries built above would be
        ' discarded.
        Schemas.Add(Schema)
    End Sub

#Region " PropertyDescriptors() "

    ''' <summary>
    ''' Returns the descriptors of whatever concrete item class the application maps to the item
    ''' interface. It looks for a public shared PropertyDescriptors method, including one inherited
    ''' from a base class through FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Type As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail))
        Dim MethodInfo As System.Reflection.MethodInfo
        MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If MethodInfo Is Nothing Then
            ' Fallback when the mapped class has no such method: the plain TypeDescriptor view of
            ' all its properties.
            Return TypeDescriptor.GetProperties(Type)
        Else
            ' Invoked with Nothing as the target because the method is shared, and with Nothing as
            ' the arguments because it takes none.
            Return CType(MethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

#End Region

End Class

' *** BusinessObject ***

<Serializable()> _
 <System.ComponentModel.Description("Marketing Map Function Detail")> _
Public Class MarketingMapFunctionDetail
    Inherits BusinessObject
    Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail

#Region " Class Member Declarations "
	''' <summary>
	''' Backing field for the MappedValueList property. It is Friend so that other code in the
	''' assembly can fill it, and it stays Nothing until assigned.
	''' </summary>
	Friend _MappedValueList  as ICodeList
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates an item with no container, row or schema passed to the base.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Attaches the item to a container with no data row, passing Nothing for the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the item to a container and to an existing DataRow, whose values the Getter calls
    ''' then read.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item directly from a schema, without a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Serialization constructor that delegates entirely to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Overridden Methods for this Class"

	''' <summary>
	''' Links the item back to its collection class, so code holding only an item can find the
	''' matching collection type.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(MarketingMapFunctionDetails)
            End Get
        End Property

#End Region

#Region " CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail Implementation "

#Region " Properties "

    ''' <summary>
    ''' The Marketing Map Function Detail Id Property 
    ''' </summary>
    ''' <exception cref="ArgumentOutOfRangeException">
    '''     Thrown when a new value for this property is specified that exceeds the minimum or maximum value constraints. 
    ''' </exception>    
    <System.ComponentModel.Description("The MarketingMapFunctionDetailId is a NUMERIC_ID with a maximum length of 12.")> _
    Public Overridable Property MarketingMapFunctionDetailId As  Long Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.MarketingMapFunctionDetailId
        Get
            ' The name passed to Getter must match the schema entry's Name exactly. If Getter
            ' yields Nothing, CType turns it into 0.
            Return CType(Getter( "MarketingMapFunctionDetailId"), long)
        End Get
        Set
            ' Value is handed to Setter under the same schema name used by the getter.
            Setter("MarketingMapFunctionDetailId", Value)
       End Set
    End Property

    ''' <summary>
    ''' The Marketing Map Function Id Property 
    ''' </summary>
    ''' <exception cref="ArgumentException">
    '''     Thrown when a new value for this property is specified that does not satisfy the max length constraint.
    ''' </exception>    
    <System.ComponentModel.Description("This property cannot contain a value longer than 12 characters.")> _
    Public Overridable Property MarketingMapFunctionId As  String Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.MarketingMapFunctionId
        Get
            ' CType leaves a Nothing result as Nothing for a String.
            Return CType(Getter( "MarketingMapFunctionId"), string)
        End Get
        Set
            Setter("MarketingMapFunctionId", Value)
       End Set
    End Property

    ''' <summary>
    ''' The Source Data Property 
    ''' </summary>
    ''' <exception cref="ArgumentException">
    '''     Thrown when a new value for this property is specified that does not satisfy the max length constraint.
    ''' </exception>    
    <System.ComponentModel.Description("This property cannot contain a value longer than 40 characters.")> _
    Public Overridable Property SourceData As  String Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.SourceData
        Get
            Return CType(Getter( "SourceData"), string)
        End Get
        Set
            Setter("SourceData", Value)
       End Set
    End Property

    ''' <summary>
    ''' The Source Low Value Property 
    ''' </summary>
    ''' <exception cref="ArgumentOutOfRangeException">
    '''     Thrown when a new value for this property is specified that exceeds the minimum or maximum value constraints. 
    ''' </exception>    
    <System.ComponentModel.Description("The SourceLowValue is a AMOUNT with a maximum length of 15 and a precision of 2.")> _
    Public Overridable Property SourceLowValue As  Decimal Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.SourceLowValue
        Get
            ' A Nothing result converts to 0D.
            Return CType(Getter( "SourceLowValue"), decimal)
        End Get
        Set
            Setter("SourceLowValue", Value)
       End Set
    End Property

    ''' <summary>
    ''' The Source High Value Property 
    ''' </summary>
    ''' <exception cref="ArgumentOutOfRangeException">
    '''     Thrown when a new value for this property is specified that exceeds the minimum or maximum value constraints. 
    ''' </exception>    
    <System.ComponentModel.Description("The SourceHighValue is a AMOUNT with a maximum length of 15 and a precision of 2.")> _
    Public Overridable Property SourceHighValue As  Decimal Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.SourceHighValue
        Get
            Return CType(Getter( "SourceHighValue"), decimal)
        End Get
        Set
            Setter("SourceHighValue", Value)
       End Set
    End Property

    ''' <summary>
    ''' The Added By Property 
    ''' </summary>
    ''' <exception cref="ArgumentException">
    '''     Thrown when a new value for this property is specified that does not satisfy the max length constraint.
    ''' </exception>    
    <System.ComponentModel.Description("This property cannot contain a value longer than 20 characters.")> _
    Public Overridable ReadOnly Property AddedBy As  String Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.AddedBy
        Get
            ' Read-only. The interface offers no setter, so this value is set elsewhere.
            Return CType(Getter( "AddedBy"), string)
        End Get
    End Property

    ''' <summary>
    ''' The Added On Property 
    ''' </summary>    
    <System.ComponentModel.Description("The AddedOn is a DateTime.")> _
    Public Overridable ReadOnly Property AddedOn As  Date Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.AddedOn
        Get
            ' A Nothing result converts to Date.MinValue, not to an empty value.
            Return CType(Getter( "AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' The Changed By Property 
    ''' </summary>
    ''' <exception cref="ArgumentException">
    '''     Thrown when a new value for this property is specified that does not satisfy the max length constraint.
    ''' </exception>    
    <System.ComponentModel.Description("This property cannot contain a value longer than 20 characters.")> _
    Public Overridable ReadOnly Property ChangedBy As  String Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.ChangedBy
        Get
            Return CType(Getter( "ChangedBy"), string)
        End Get
    End Property

    ''' <summary>
    ''' The Changed On Property 
    ''' </summary>    
    <System.ComponentModel.Description("The ChangedOn is a DateTime.")> _
    Public Overridable ReadOnly Property ChangedOn As  Date Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.ChangedOn
        Get
            Return CType(Getter( "ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' The Concurrency Id Property 
    ''' </summary>
    ''' <exception cref="ArgumentOutOfRangeException">
    '''     Thrown when a new value for this property is specified that exceeds the minimum or maximum value constraints. 
    ''' </exception>    
    <System.ComponentModel.Description("The ConcurrencyId is a CONCURRENCY_ID with a maximum length of 12.")> _
    Public Overridable ReadOnly Property ConcurrencyId As  Long Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.ConcurrencyId
        Get
            ' Read-only. A Nothing result converts to 0.
            Return CType(Getter( "ConcurrencyId"), long)
        End Get
    End Property

    ''' <summary>
    ''' The Mapped Value List Property 
    ''' </summary>    
    <System.ComponentModel.Description("This transient property displays the mapped value list.")> _
    Public Overridable ReadOnly Property MappedValueList As  ICodeList Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.MappedValueList
        Get
            ' Returns the in-memory field rather than a schema value, so this list is not part of
            ' the record's column data.
            Return _MappedValueList
        End Get
    End Property

    ''' <summary>
    ''' The Mapped Value Property 
    ''' </summary>
    ''' <exception cref="ArgumentException">
    '''     Thrown when a new value for this property is specified that does not satisfy the max length constraint.
    ''' </exception>    
    <System.ComponentModel.Description("This property cannot contain a value longer than 24 characters.")> _
    Public Overridable Property MappedValue As  String Implements CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail.MappedValue
        Get
            Return CType(Getter( "MappedValue"), string)
        End Get
        Set
            Setter("MappedValue", Value)
       End Set
    End Property
#End Region

#Region " PropertyDescriptors() "

    ''' <summary>
    ''' Gives the descriptors used for data binding. It keeps only properties marked Bindable(True)
    ''' on the concrete item class, then orders them with the eleven names below first.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' An upper bound of 10 gives 11 slots, 0 through 10, one for each name assigned below.
        ' MappedValueList is not among them.
        Dim MyPropertyNames(10) As String
        Dim MyAttributes(0) As Attribute

        MyPropertyNames(0) = "MarketingMapFunctionDetailId"
        MyPropertyNames(1) = "MarketingMapFunctionId"
        MyPropertyNames(2) = "SourceData"
        MyPropertyNames(3) = "SourceLowValue"
        MyPropertyNames(4) = "SourceHighValue"
        MyPropertyNames(5) = "AddedBy"
        MyPropertyNames(6) = "AddedOn"
        MyPropertyNames(7) = "ChangedBy"
        MyPropertyNames(8) = "ChangedOn"
        MyPropertyNames(9) = "ConcurrencyId"
        MyPropertyNames(10) = "MappedValue"

        ' The single attribute used as a filter, so only properties carrying Bindable(True) are
        ' returned.
        MyAttributes(0) = New BindableAttribute(True)

        ' The function name is used as a local variable to hold the unsorted result.
        PropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMapFunctionDetail)), MyAttributes)
        ' Sort returns a new collection in the order of MyPropertyNames. Any descriptor whose name
        ' is not listed comes after the named ones.
        Return PropertyDescriptors.Sort(MyPropertyNames)
    End Function

#End Region

#End Region


End Class

End Namespace
