' Holds one history entry for an order line's exhibition booth: the booth's location, number,
' product, type, dimensions and square units before a change, and the matching "New" values after
' it, plus the change date, change type and who added the entry. Each stored property reads and
' writes a named field through the base type's Getter and Setter, so the storage itself lives in
' the base type. Code-valued fields come in pairs: an ICode property and a String property over
' the same field, whose setter turns text into a code object and assigns it through the ICode
' property. PropertyDescriptors returns the bindable properties of the type mapped to the
' interface, in a fixed leading order.
Imports App
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.Runtime.Serialization
Imports BO = CALNENIX.API.Core.BusinessObject

Namespace OrderInfo

''' <summary>
''' Serializable goes with the SerializationInfo constructor below, which hands the stored state
''' back to the base type when an instance is rebuilt.
''' </summary>
<Serializable(), System.ComponentModel.Description("Order Exhibition Booth History")> _
Public Class OrderExhibitionBoothHistory
    Inherits BO
    Implements IOrderExhibitionBoothHistory

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to its container without the DataRow
    ''' that the next overload supplies.
    ''' </summary>
    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Used when the values already exist in a DataRow; the base type receives both the owning
    ''' collection and that row.
    ''' </summary>
    Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region "Business Object Properties and Methods - Do Not Modify"

    ''' <summary>
    ''' Tells the base type that instances of this class belong in an OrderExhibitionBoothHistories
    ''' collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(OrderExhibitionBoothHistories)
        End Get
    End Property

    Public Overloads Overridable Property _
        OrderExhibitionBoothHistoryId() _
        As Long _
        Implements IOrderExhibitionBoothHistory.OrderExhibitionBoothHistoryId
        Get
            ' The field name passed to Getter and Setter must match the property name and its
            ' entry in PropertyDescriptors; otherwise the property reads and writes a different
            ' field from the one the descriptors expose.
            Return Getter("OrderExhibitionBoothHistoryId")
        End Get
        Set(Value As Long)
            Setter("OrderExhibitionBoothHistoryId", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        OrderNumber() _
        As String _
        Implements IOrderExhibitionBoothHistory.OrderNumber
        Get
            Return Getter("OrderNumber")
        End Get
        Set(Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        OrderLineNumber() _
        As Integer _
        Implements IOrderExhibitionBoothHistory.OrderLineNumber
        Get
            Return Getter("OrderLineNumber")
        End Get
        Set(Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        ChangeDate() _
        As Date _
        Implements IOrderExhibitionBoothHistory.ChangeDate
        Get
            Return Getter("ChangeDate")
        End Get
        Set(Value As Date)
            Setter("ChangeDate", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        Location() _
        As ICode _
        Implements IOrderExhibitionBoothHistory.Location
        Get
            Return Getter("Location")
        End Get
        Set(Value As ICode)
            Setter("Location", Value)
        End Set
    End Property

    Public Overloads Property _
        LocationString() _
        As String _
        Implements IOrderExhibitionBoothHistory.LocationString
        Get
            ' Reads the same "Location" field as the ICode property, but the True argument asks
            ' Getter for a String result, since this property returns String.
            Return Getter("Location", True)
        End Get
        Set(Value As String)
            ' Resolves the text through the List of the current Location code, then assigns
            ' through the Location property rather than Setter, so any subclass override of the
            ' overridable Location also applies to text input.
            Location = Location.List(Value).ToCodeObject
        End Set
    End Property

    Public Overloads Overridable Property _
        BoothNumber() _
        As String _
        Implements IOrderExhibitionBoothHistory.BoothNumber
        Get
            Return Getter("BoothNumber")
        End Get
        Set(Value As String)
            Setter("BoothNumber", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        BoothProductId() _
        As Long _
        Implements IOrderExhibitionBoothHistory.BoothProductId
        Get
            Return Getter("BoothProductId")
        End Get
        Set(Value As Long)
            Setter("BoothProductId", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        BoothTypeCode() _
        As ICode _
        Implements IOrderExhibitionBoothHistory.BoothTypeCode
        Get
            Return Getter("BoothTypeCode")
        End Get
        Set(Value As ICode)
            Setter("BoothTypeCode", Value)
        End Set
    End Property

    Public Overloads Property _
        BoothTypeCodeString() _
        As String _
        Implements IOrderExhibitionBoothHistory.BoothTypeCodeString
        Get
            ' Same pattern as LocationString: the String view and the ICode property share the one
            ' "BoothTypeCode" field.
            Return Getter("BoothTypeCode", True)
        End Get
        Set(Value As String)
            ' Lookup goes through the current BoothTypeCode's List, then through the overridable
            ' BoothTypeCode setter.
            BoothTypeCode = BoothTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overloads Overridable Property _
        Length() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.Length
        Get
            Return Getter("Length")
        End Get
        Set(Value As Decimal)
            Setter("Length", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        Width() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.Width
        Get
            Return Getter("Width")
        End Get
        Set(Value As Decimal)
            Setter("Width", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        AdjustmentSquareUnits() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.AdjustmentSquareUnits
        Get
            Return Getter("AdjustmentSquareUnits")
        End Get
        Set(Value As Decimal)
            Setter("AdjustmentSquareUnits", Value)
        End Set
    End Property

    ''' <summary>
    ''' Kept as a plain field rather than stored through Setter, so it has no named field in the
    ''' base type and does not appear in PropertyDescriptors' names; Friend means only code in this
    ''' assembly can assign it, and SizeChange exposes it read-only.
    ''' </summary>
    Friend _SizeChange As Decimal
    Public Overloads Overridable ReadOnly Property SizeChange() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.SizeChange
        Get
            Return _SizeChange
        End Get
    End Property

    Public Overloads Overridable Property _
        SquareUnits() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.SquareUnits
        Get
            Return Getter("SquareUnits")
        End Get
        Set(Value As Decimal)
            Setter("SquareUnits", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewLocation() _
        As ICode _
        Implements IOrderExhibitionBoothHistory.NewLocation
        Get
            Return Getter("NewLocation")
        End Get
        Set(Value As ICode)
            Setter("NewLocation", Value)
        End Set
    End Property

    Public Overloads Property _
        NewLocationString() _
        As String _
        Implements IOrderExhibitionBoothHistory.NewLocationString
        Get
            ' The NewLocation String view reads the "NewLocation" field as text, matching the
            ' pairing used for Location.
            Return Getter("NewLocation", True)
        End Get
        Set(Value As String)
            ' Converts text through the current NewLocation code's List and assigns through the
            ' NewLocation property.
            NewLocation = NewLocation.List(Value).ToCodeObject
        End Set
    End Property

    Public Overloads Overridable Property _
        NewBoothNumber() _
        As String _
        Implements IOrderExhibitionBoothHistory.NewBoothNumber
        Get
            Return Getter("NewBoothNumber")
        End Get
        Set(Value As String)
            Setter("NewBoothNumber", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewBoothProductId() _
        As Long _
        Implements IOrderExhibitionBoothHistory.NewBoothProductId
        Get
            Return Getter("NewBoothProductId")
        End Get
        Set(Value As Long)
            Setter("NewBoothProductId", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewBoothTypeCode() _
        As ICode _
        Implements IOrderExhibitionBoothHistory.NewBoothTypeCode
        Get
            Return Getter("NewBoothTypeCode")
        End Get
        Set(Value As ICode)
            Setter("NewBoothTypeCode", Value)
        End Set
    End Property

    Public Overloads Property _
        NewBoothTypeCodeString() _
        As String _
        Implements IOrderExhibitionBoothHistory.NewBoothTypeCodeString
        Get
            Return Getter("NewBoothTypeCode", True)
        End Get
        Set(Value As String)
            ' Same lookup pattern for the post-change booth type: the text is resolved through
            ' NewBoothTypeCode's List.
            NewBoothTypeCode = NewBoothTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overloads Overridable Property _
        NewLength() _
        As Integer _
        Implements IOrderExhibitionBoothHistory.NewLength
        Get
            Return Getter("NewLength")
        End Get
        Set(Value As Integer)
            Setter("NewLength", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewWidth() _
        As Integer _
        Implements IOrderExhibitionBoothHistory.NewWidth
        Get
            Return Getter("NewWidth")
        End Get
        Set(Value As Integer)
            Setter("NewWidth", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewAdjustmentSquareUnits() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.NewAdjustmentSquareUnits
        Get
            Return Getter("NewAdjustmentSquareUnits")
        End Get
        Set(Value As Decimal)
            Setter("NewAdjustmentSquareUnits", Value)
        End Set
    End Property

    Public Overloads Overridable Property _
        NewSquareUnits() _
        As Decimal _
        Implements IOrderExhibitionBoothHistory.NewSquareUnits
        Get
            Return Getter("NewSquareUnits")
        End Get
        Set(Value As Decimal)
            Setter("NewSquareUnits", Value)
        End Set
    End Property

    Public Overloads Overridable ReadOnly Property _
        AddedBy() _
        As String _
        Implements IOrderExhibitionBoothHistory.AddedBy
        Get
            ' Read-only here: the class never calls Setter for "AddedBy", so its value only comes
            ' from what the base type already holds.
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overloads Overridable ReadOnly Property _
        AddedOn() _
        As Date _
        Implements IOrderExhibitionBoothHistory.AddedOn
        Get
            ' Also read-only; AddedOn is exposed without a setter, like AddedBy.
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overloads Overridable Property _
        ChangeTypeCode() _
        As String _
        Implements IOrderExhibitionBoothHistory.ChangeTypeCode
        Get
            ' Unlike the other codes, ChangeTypeCode is stored and returned as a plain String, so
            ' it has no ICode property and no String companion.
            Return Getter("ChangeTypeCode")
        End Get
        Set(Value As String)
            Setter("ChangeTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Supplies the descriptor set for data binding: it takes the bindable properties of the API
    ''' type mapped to the interface and orders them by the name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' A one-element array holding the attribute that GetProperties is given to select
        ' properties.
        Dim _attributes(0) As System.Attribute
        ' Upper bound 22 gives 23 slots, one for each name assigned below, indices 0 through 22.
        Dim _names(22) As String

        _names(0) = "OrderExhibitionBoothHistoryId"
        _names(1) = "OrderNumber"
        _names(2) = "OrderLineNumber"
        _names(3) = "ChangeDate"
        _names(4) = "Location"
        _names(5) = "BoothNumber"
        _names(6) = "BoothProductId"
        _names(7) = "BoothTypeCode"
        _names(8) = "Length"
        _names(9) = "Width"
        _names(10) = "AdjustmentSquareUnits"
        _names(11) = "SquareUnits"
        _names(12) = "NewLocation"
        _names(13) = "NewBoothNumber"
        _names(14) = "NewBoothProductId"
        _names(15) = "NewBoothTypeCode"
        _names(16) = "NewLength"
        _names(17) = "NewWidth"
        _names(18) = "NewAdjustmentSquareUnits"
        _names(19) = "NewSquareUnits"
        _names(20) = "AddedBy"
        _names(21) = "AddedOn"
        _names(22) = "ChangeTypeCode"

        ' Only properties marked bindable (BindableAttribute(True)) are meant to be returned.
        _attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties are read from the type App maps to IOrderExhibitionBoothHistory, not from
        ' this class directly, so a registered subclass's properties are the ones described.
        Dim _list = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderExhibitionBoothHistory)), _attributes)

        ' Sort returns a reordered collection: properties named in _names come first in that order
        ' (OrderExhibitionBoothHistoryId first, ChangeTypeCode twenty-third), and any returned
        ' property not in the list, such as SizeChange or the String views, follows in the
        ' collection's default order.
        Return _list.Sort(_names)

    End Function

#End Region

End Class

End Namespace
