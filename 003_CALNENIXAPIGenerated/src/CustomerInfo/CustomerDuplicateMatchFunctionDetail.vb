Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Namespace CustomerInfo
    '''Customer Duplicate Match Function Detail
    '''<summary>
    ''' A collection of <see cref="CustomerDuplicateMatchFunctionDetail" /> objects.
    '''</summary>
    '''<remarks>
    '''<para>
    ''' Do not use the <b>New</b> operator to create an instance of this class. Instead, use the <b>AddNew</b> method.
    '''</para>
    '''</remarks>
    <Serializable>
    <Bindable(True)>
    <ComponentModel.Description("A collection of CustomerDuplicateMatchFunctionDetail objects.")>
    <ComponentModel.ListBindable(True)>
    Public Class CustomerDuplicateMatchFunctionDetails
        Inherits BusinessObjectCollection
        Implements ICustomerDuplicateMatchFunctionDetails
        '''<summary>
        ''' Creates a collection of <see cref="CustomerDuplicateMatchFunctionDetail" /> objects.
        '''</summary>
        Sub New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This constructor is used when a serialized collection is restored.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' Contains the type initialization logic.
        Protected Overrides Sub InitializeClass()
            ' A name given through the (Name, ParentObject) constructor is kept. The default is
            ' applied only when the name is empty.
            If Name.Length = 0 Then
                Name = "CustomerDuplicateMatchFunctionDetails"
            End If
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(ICustomerDuplicateMatchFunctionDetails)
            ' The interface fields must be assigned before each lookup, because the concrete list
            ' and item types are resolved from them rather than named here.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerDuplicateMatchFunctionDetail)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub
        ''' Returns a reference to the specified item.
        <EditorBrowsable(EditorBrowsableState.Always)>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerDuplicateMatchFunctionDetail Implements ICustomerDuplicateMatchFunctionDetails.Item
            Get
                ' Nothing is the result for an out-of-range index.
                Dim Result As ICustomerDuplicateMatchFunctionDetail = Nothing                                        ' setting default return value
                ' Both bounds are checked, so a negative index or one at or past Items.Count
                ' returns Nothing instead of throwing. Callers must test the result for Nothing.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    Result = Items(nIndex)
                End If
                Return Result
            End Get
        End Property
        ''' Retrieves data into this object.
        Public Overridable Overloads Sub Fill(ByVal MatchFunction As String, ByVal MatchSeq As Integer) Implements ICustomerDuplicateMatchFunctionDetails.Fill
            ' The filter is reset before the two key values are added, so criteria from an earlier
            ' call are not combined with these in the Fill below.
            Filter.Reset()
            ' Filter values are passed as strings, so MatchSeq is converted here. For example, 5
            ' becomes "5" and -12 becomes "-12".
            Filter.Add("MatchSeq", CStr(MatchSeq))
            Filter.Add("MatchFunction", MatchFunction)
            Fill() ' use the filtercollection to retrieve data
        End Sub
        ''' Adds the supplied object to the end of the collection.
        Public Overloads Function Add(ByVal Item As ICustomerDuplicateMatchFunctionDetail) As Integer Implements ICustomerDuplicateMatchFunctionDetails.Add
            Dim result As Integer
            MyBase.Add(Item)
            ' Count - 1 is the index of the item just appended. With three items before the call,
            ' the result is 3.
            result = Count - 1
            Return result
        End Function
        ''' Adds a new object to the end of the collection.
        Public Shadows Function AddNew() As ICustomerDuplicateMatchFunctionDetail Implements ICustomerDuplicateMatchFunctionDetails.AddNew
            ' DirectCast throws InvalidCastException if the base returns an object that does not
            ' implement ICustomerDuplicateMatchFunctionDetail.
            Return DirectCast(MyBase.AddNew(), ICustomerDuplicateMatchFunctionDetail)
        End Function
        ''' Creates a new <see cref="CustomerDuplicateMatchFunctionDetail" /> object but does not add it to the collection.
        Public Overloads Function CreateNew() As ICustomerDuplicateMatchFunctionDetail Implements ICustomerDuplicateMatchFunctionDetails.CreateNew
            ' BaseCreateNew builds the item without adding it to this collection.
            Dim Result As IBusinessObject = MyBase.BaseCreateNew()
            ' The object is flagged as new here because this method does not add it to the
            ' collection; the caller decides whether to add it.
            Result.IsNewObjectFlag = True
            Return DirectCast(Result, ICustomerDuplicateMatchFunctionDetail)
        End Function
        ''' Removes an item from the collection.
        Public Overloads Sub Remove(ByVal Item As ICustomerDuplicateMatchFunctionDetail) Implements ICustomerDuplicateMatchFunctionDetails.Remove
            ' Removal is left entirely to the base collection.
            MyBase.Remove(Item)
        End Sub
        ''' Adds the property and filter descriptions to the schema.
        Protected Overrides Sub InitializeSchema()
            Dim _schema As ISchema = New Schema()
            ' The schema name comes from _ListInterface, which InitializeClass sets. That
            ' assignment must already have happened, or this line fails on Nothing.
            _schema.Name = _ListInterface.FullName
            _schema.ItemCaption = "Customer Duplicate Match Function Detail"
            _schema.TableName = "CUS_DUP_MATCH_FUNCTION_DTL"
            _schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim p_MatchSeq As New IntegerValuePropertyInfo
            With p_MatchSeq
                .Name = "MatchSeq"
                .ColumnName = "MATCH_SEQ"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Matching Order"
                .Description = "This value property displays the matching order."
                .IsValueType = True
                .IsRequired = True
                ' MatchFunction (key position 1) and MatchSeq (key position 2) together form the
                ' key of a row. These are the same two values the Fill overload filters on.
                .KeyPosition = 2
                .DefaultValue = 0
                ' The matching order is limited to -999 through 999 and defaults to 0.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = 1
                .TypeRef = "SUB_SEQUENCE"
            End With
            _schema.Add(p_MatchSeq)
            Dim p_TableName As New StringValuePropertyInfo
            With p_TableName
                .Name = "TableName"
                .ColumnName = "TABLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Table Name"
                .Description = "This value property displays the table name."
                .IsValueType = True
                .IsRequired = True
                ' Table names are limited to 30 characters.
                .MaxLength = 30
                .AccessModifier = 1
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            _schema.Add(p_TableName)
            Dim p_AddedBy As New StringValuePropertyInfo
            With p_AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the recrod."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' User IDs are stored in upper case and limited to 20 characters.
                .Capitalization = CapitalizationRuleEnum.AllUpperCase
                .AccessModifier = 1
                .TypeRef = "USER_ID"
            End With
            _schema.Add(p_AddedBy)
            Dim p_AddedOn As New DateValuePropertyInfo
            With p_AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = 1
                .TypeRef = "datetime"
            End With
            _schema.Add(p_AddedOn)
            Dim p_ChangedBy As New StringValuePropertyInfo
            With p_ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.AllUpperCase
                .AccessModifier = 1
                .TypeRef = "USER_ID"
            End With
            _schema.Add(p_ChangedBy)
            Dim p_ChangedOn As New DateValuePropertyInfo
            With p_ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = 1
                .TypeRef = "datetime"
            End With
            _schema.Add(p_ChangedOn)
            Dim p_ConcurrencyId As New LongValuePropertyInfo
            With p_ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                ' The upper limit has twelve digits, which fits in a Long. The ID starts at 0 and
                ' may not be negative.
                .MaxValue = 999999999999
                .AccessModifier = 1
                .TypeRef = "CONCURRENCY_ID"
            End With
            _schema.Add(p_ConcurrencyId)
            Dim p_MatchLength As New DecimalValuePropertyInfo
            With p_MatchLength
                .Name = "MatchLength"
                .ColumnName = "MATCH_LENGTH"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Matching Length"
                .Description = "This value property displays the matching length."
                .IsValueType = True
                ' The matching length is a Decimal between -99999 and 99999. No default is set,
                ' unlike MatchSeq.
                .MinValue = -99999D
                .MaxValue = 99999D
                .AccessModifier = 1
                .TypeRef = "numeric"
            End With
            _schema.Add(p_MatchLength)
            Dim p_MatchFunction As New CodePropertyInfo
            With p_MatchFunction
                .Name = "MatchFunction"
                .ColumnName = "MATCH_FUNCTION"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' Values must come from the MatchFunctionList code list, not free text.
                .Type = GetType(MatchFunctionList)
                .Caption = "Match Function"
                .Description = "This code property displays the Matching Function."
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = 1
            End With
            _schema.Add(p_MatchFunction)
            Dim p_ColumnName As New CodePropertyInfo
            With p_ColumnName
                .Name = "ColumnName"
                .ColumnName = "COLUMN_NAME"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' Column names must come from the ColumnNameList code list. TableName, by
                ' contrast, is free text.
                .Type = GetType(ColumnNameList)
                .Caption = "Column Name"
                .Description = "This code property displays the Column Name."
                .IsRequired = True
                .AccessModifier = 1
            End With
            _schema.Add(p_ColumnName)
            ' The schema is registered only after every property has been added to it.
            Schemas.Add(_schema)
        End Sub
        '''<summary>
        ''' This is a shared method to access shared properties by name.
        '''</summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim tp As Type = Global.App.GetAPITypeForInterface(GetType(ICustomerDuplicateMatchFunctionDetail))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base of the
            ' resolved type be found too. When no such method exists, the type's plain
            ' TypeDescriptor properties are returned instead.
            Dim mi As MethodInfo = tp.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(tp)
            Else
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
    End Class

    ''' <summary>
    '''Customer Duplicate Match Function Detail
    ''' </summary>
    ''' <remarks>
    ''' Do not use the <b>New</b> operator to create an instance of this class. Instead, use the <b>AddNew</b> 
    '''method of the corresponding collection. To create a new instance that is not automatically added to the
    ''' collection see the <b>CreateNew</b> method of the collection.
    ''' </remarks>
    ''' <related type="CustomerDuplicateMatchFunctionDetails" />
    <Serializable>
    <ComponentModel.Description("Customer Duplicate Match Function Detail")>
    Public Class CustomerDuplicateMatchFunctionDetail
        Inherits BusinessObject
        Implements ICustomerDuplicateMatchFunctionDetail

        '''<summary>
        ''' Creates a new <see cref="CustomerDuplicateMatchFunctionDetail" /> object that is empty and not assigned to a <see cref="CustomerDuplicateMatchFunctionDetails" /> collection.
        '''</summary>
        Public Sub New()
        End Sub
        '''<summary>
        ''' Creates a new <see cref="CustomerDuplicateMatchFunctionDetail" /> object that is empty, not assigned to any collection but contains a reference to the collection it should be in.
        '''</summary>
        ''' <param name="Container">{Container}</param>
        Public Sub New(Container As IBusinessObjectCollection)
            ' No data row is supplied, so the object starts empty but keeps its reference to the
            ' container.
            MyBase.New(Container, Nothing)
        End Sub
        '''<summary>
        ''' Creates a new <see cref="CustomerDuplicateMatchFunctionDetail" /> object that contains the given data and assigned to the <see cref="CustomerDuplicateMatchFunctionDetails" /> collection.
        '''</summary>
        ''' <param name="Container">{Container}</param>
        ''' <param name="Row">{Row}</param>
        Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        '''<summary>
        ''' Overridden to define the class used to construct the <b>Container</b> for this object.
        '''</summary>
        ''' <value>Type of the container.</value>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' The collection type named here must match the
                ' CustomerDuplicateMatchFunctionDetails class, which creates and holds these
                ' items.
                Return GetType(CustomerDuplicateMatchFunctionDetails)
            End Get
        End Property
        '''<summary>
        ''' Creates an instance of this class with the given schema.
        '''</summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This constructor is used when a serialized item is restored.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        '''The matching order.
        <Bindable(True)>
        Public Overridable Property MatchSeq As Integer Implements ICustomerDuplicateMatchFunctionDetail.MatchSeq
            Get
                Return Getter(Of Integer)("MatchSeq")
            End Get
            Set
                Setter("MatchSeq", Value)
            End Set
        End Property
        '''The table name
        <Bindable(True)>
        Public Overridable Property TableName As String Implements ICustomerDuplicateMatchFunctionDetail.TableName
            Get
                Return Getter(Of String)("TableName")
            End Get
            Set
                Setter("TableName", Value)
            End Set
        End Property
        '''The name of the person who added the record.
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedBy As String Implements ICustomerDuplicateMatchFunctionDetail.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property
        '''The date the record was added.
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerDuplicateMatchFunctionDetail.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property
        '''The name of the person who last changed the record.
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerDuplicateMatchFunctionDetail.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property
        '''The date the record was last changed.
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerDuplicateMatchFunctionDetail.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property
        '''The concurrency ID.
        <Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerDuplicateMatchFunctionDetail.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property
        '''The matching length.
        <Bindable(True)>
        Public Overridable Property MatchLength As Decimal Implements ICustomerDuplicateMatchFunctionDetail.MatchLength
            Get
                Return Getter(Of Decimal)("MatchLength")
            End Get
            Set
                Setter("MatchLength", Value)
            End Set
        End Property
        '''The  Matching Function code object.
        <Bindable(True)>
        Public Overridable Property MatchFunction As ICode Implements ICustomerDuplicateMatchFunctionDetail.MatchFunction
            Get
                Return Getter(Of ICode)("MatchFunction")
            End Get
            Set
                Setter("MatchFunction", Value)
            End Set
        End Property
        '''The  Matching Function as System.string. Use this if you don't need the code object.
        Public Property MatchFunctionString As String Implements ICustomerDuplicateMatchFunctionDetail.MatchFunctionString
            Get
                Return CStr(Getter("MatchFunction", True))
            End Get
            Set(value As String)
                ' The new value is looked up in the code list of the current MatchFunction object.
                ' The property must therefore already hold a code object before a string is
                ' assigned.
                Me.MatchFunction = Me.MatchFunction.List(value).ToCodeObject
            End Set
        End Property
        '''The  Column Name code object.
        <Bindable(True)>
        Public Overridable Property ColumnName As ICode Implements ICustomerDuplicateMatchFunctionDetail.ColumnName
            Get
                Return Getter(Of ICode)("ColumnName")
            End Get
            Set
                Setter("ColumnName", Value)
            End Set
        End Property
        '''The  Column Name as System.string. Use this if you don't need the code object.
        Public Property ColumnNameString As String Implements ICustomerDuplicateMatchFunctionDetail.ColumnNameString
            Get
                Return CStr(Getter("ColumnName", True))
            End Get
            Set(value As String)
                ' The new value is looked up in the code list of the current ColumnName object, so
                ' a code object must already be present.
                Me.ColumnName = Me.ColumnName.List(value).ToCodeObject
            End Set
        End Property
        '''<summary>
        ''' This is a shared method to access shared properties by name.
        '''</summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 9 gives ten slots, 0 to 9, one for each property added to the
            ' schema. A property added to the schema also needs a name here to be placed in this
            ' order.
            Dim _names(9) As String
            Dim _attributes(0) As Attribute
            _names(0) = "MatchSeq"
            _names(1) = "TableName"
            _names(2) = "AddedBy"
            _names(3) = "AddedOn"
            _names(4) = "ChangedBy"
            _names(5) = "ChangedOn"
            _names(6) = "ConcurrencyId"
            _names(7) = "MatchLength"
            _names(8) = "MatchFunction"
            _names(9) = "ColumnName"
            ' Only Bindable(True) is passed as the attribute set. MatchFunctionString and
            ' ColumnNameString carry no Bindable attribute.
            _attributes(0) = New BindableAttribute(True)
            ' The item type is resolved from the interface, the same way the collection does it.
            ' The descriptors returned are sorted in the order of _names.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICustomerDuplicateMatchFunctionDetail)), _attributes).Sort(_names)
        End Function
    End Class
End Namespace
