Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Data
Namespace MarketingInfo


    ''' <summary>
    ''' Marketing List Map Detail
    ''' </summary>

    <Serializable()>
    <Description("Marketing List Map Detail")>
    Public Class MarketingListMapDetail
        Inherits BusinessObject
        Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail

        ''' <summary>
        ''' Held in a plain field instead of going through Getter and Setter like the mapped
        ''' properties, so its value lives only on this object instance.
        ''' </summary>
        Friend _APIPropertyDatatype As String
        ''' <summary>
        ''' Has no setter on its property, so only code in the same assembly can assign it, through
        ''' this Friend field.
        ''' </summary>
        Friend _Datatype As String


#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Serialization constructor.
        ''' </summary>
        ''' <param name="info">Serialization information.</param>
        ''' <param name="context">Streaming context.</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base class restores the object's state from the serialized data.
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' New object constructor.
        ''' </summary>
        ''' <param name="Container">Container collection</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' The typed Nothing selects the base overload that takes a DataRow. No row is supplied
            ' because this builds a new object rather than one loaded from data.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        ''' <summary>
        ''' Existing object constructor.
        ''' </summary>
        ''' <param name="Container">Container collection</param>
        ''' <param name="Row">Data row</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' New object constructor.
        ''' </summary>
        ''' <param name="Schema">Schema</param>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region


#Region " Object Properties "

        ''' <summary>
        ''' Type of container that holds objects of this type
        ''' </summary>
        ''' <returns>System.Type</returns>

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the framework which collection type holds these detail rows.
                Return GetType(MarketingListMapDetails)
            End Get
        End Property

        ''' <summary>
        ''' Code of source for the details of this list (e.g., Exacttarget data extension name)
        ''' </summary>

        Public Overridable Property ListSourceCode() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.ListSourceCode
            Get
                Return CType(Getter("ListSourceCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("ListSourceCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Binding/display helper to get or set TEXT value for the object property ListSourceCode
        ''' </summary>

        Public Property ListSourceCodeString() As String
            Get
                ' The second argument asks Getter for the text form of the code, which is what
                ' binding and display use.
                Return CStr(Getter("ListSourceCode", True))
            End Get
            Set(ByVal value As String)
                ' Looks the text up in the list of the current code object, so ListSourceCode must
                ' not be Nothing before this setter runs.
                Me.ListSourceCode = Me.ListSourceCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Field Order in EmailList fields
        ''' </summary>

        Public Overridable Property SourceFieldOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.SourceFieldOrder
            Get
                ' If Getter returns Nothing, CType yields 0, so an unset order reads as 0 rather
                ' than failing.
                Return CType(Getter("SourceFieldOrder"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("SourceFieldOrder", value)
            End Set
        End Property

        ''' <summary>
        ''' Fixed From Start Position of fixed char
        ''' </summary>

        Public Overridable Property FixedStartPosition() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.FixedStartPosition
            Get
                ' An unset position reads as 0, the same way SourceFieldOrder does.
                Return CType(Getter("FixedStartPosition"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("FixedStartPosition", value)
            End Set
        End Property

        ''' <summary>
        ''' Fixed End Position of fixed char
        ''' </summary>

        Public Overridable Property FixedEndPosition() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.FixedEndPosition
            Get
                Return CType(Getter("FixedEndPosition"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("FixedEndPosition", value)
            End Set
        End Property

        ''' <summary>
        ''' Fixed Value ot be filled for this field
        ''' </summary>

        Public Overridable Property FixedValue() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.FixedValue
            Get
                Return CType(Getter("FixedValue"), String)
            End Get
            Set(ByVal value As String)
                Setter("FixedValue", value)
            End Set
        End Property

        ''' <summary>
        ''' Record created by user
        ''' </summary>

        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date/time record created
        ''' </summary>

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.AddedOn
            Get
                ' If Getter returns Nothing, CType to Date yields Date.MinValue rather than
                ' throwing.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Record last changed by user
        ''' </summary>

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date/time of last change
        ''' </summary>

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Concurrency (unique) id used to detect edit conflicts
        ''' </summary>

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Category of list (segment or territory list)  - needed for territory list for Department in Emails
        ''' </summary>

        Public Overridable Property ListCategory() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.ListCategory
            Get
                Return CType(Getter("ListCategory"), String)
            End Get
            Set(ByVal value As String)
                Setter("ListCategory", value)
            End Set
        End Property

        ''' <summary>
        ''' Unique id used by source system to identify the list (e.g., SQL Server table name)
        ''' </summary>

        Public Overridable Property TargetColumn() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.TargetColumn
            Get
                Return CType(Getter("TargetColumn"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("TargetColumn", value)
            End Set
        End Property

        ''' <summary>
        ''' Binding/display helper to get or set TEXT value for the object property TargetColumn
        ''' </summary>

        Public Property TargetColumnString() As String
            Get
                Return CStr(Getter("TargetColumn", True))
            End Get
            Set(ByVal value As String)
                ' The current TargetColumn code object supplies the lookup list, so it must not be
                ' Nothing when assigning by text.
                Me.TargetColumn = Me.TargetColumn.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' identify which function to use while mapping this field e.g., if have value like concat_Date, concat_City etc in ListField then will concat the values
        ''' </summary>

        Public Overridable Property MarketingMapFunctionId() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.MarketingMapFunctionId
            Get
                Return CType(Getter("MarketingMapFunctionId"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("MarketingMapFunctionId", value)
            End Set
        End Property

        ''' <summary>
        ''' Binding/display helper to get or set TEXT value for the object property MarketingMapFunctionId
        ''' </summary>

        Public Property MarketingMapFunctionIdString() As String
            Get
                Return CStr(Getter("MarketingMapFunctionId", True))
            End Get
            Set(ByVal value As String)
                ' The current MarketingMapFunctionId code object supplies the lookup list, so it
                ' must not be Nothing when assigning by text.
                Me.MarketingMapFunctionId = Me.MarketingMapFunctionId.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Value carries Indication of Camapign Field  e.g.,. Searchword or UserDefined or Model
        ''' </summary>

        Public Overridable Property TargetAPIPropertyName() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.TargetAPIPropertyName
            Get
                Return CType(Getter("TargetAPIPropertyName"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("TargetAPIPropertyName", value)
            End Set
        End Property

        ''' <summary>
        ''' Binding/display helper to get or set TEXT value for the object property TargetAPIPropertyName
        ''' </summary>

        Public Property TargetAPIPropertyNameString() As String
            Get
                Return CStr(Getter("TargetAPIPropertyName", True))
            End Get
            Set(ByVal value As String)
                ' The current TargetAPIPropertyName code object supplies the lookup list, so it
                ' must not be Nothing when assigning by text.
                Me.TargetAPIPropertyName = Me.TargetAPIPropertyName.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property APIPropertyDatatype() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMapDetail.APIPropertyDatatype
            Get
                ' Read straight from the field, so it is not part of the row values that the other
                ' properties read through Getter.
                Return _APIPropertyDatatype
            End Get
            Set(ByVal value As String)
                _APIPropertyDatatype = value
            End Set
        End Property
        Public Overridable ReadOnly Property Datatype() As String
            Get
                Return _Datatype
            End Get
        End Property


        ''' <summary>
        ''' Override this method to filter generated properties and add calculated properties to the 
        ''' end of the list.
        ''' </summary>
        ''' <remarks>Use the Sort method of the PropertyDescriptorCollection class and pass an array of strings 
        ''' to define the sort order of the property list as it appears in the property grid.</remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The type is resolved through the interface, so the descriptors come from whatever
            ' type the application maps to IMarketingListMapDetail. Only properties marked
            ' Bindable(True) are included.
            Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListMapDetail)), _
                {New BindableAttribute(True)})
            ' Sort places the named properties first, in this order, and any remaining bindable
            ' properties after them in alphabetical order. Properties not named here, such as
            ' APIPropertyDatatype or the String helpers, therefore appear after this block if they
            ' are bindable.
            Dim OrderArray() As String = New String() {
                "ListSourceCode", "SourceFieldOrder", "FixedStartPosition",
    "FixedEndPosition", "FixedValue", "AddedBy", "AddedOn", "ChangedBy",
    "ChangedOn", "ConcurrencyId", "ListCategory", "TargetColumn",
    "MarketingMapFunctionId", "TargetAPIPropertyName"
                }
            ' Sort returns a new collection and leaves Props unchanged, so the sorted result must
            ' be returned.
            Return Props.Sort(OrderArray)
        End Function

#End Region

    End Class

End Namespace
