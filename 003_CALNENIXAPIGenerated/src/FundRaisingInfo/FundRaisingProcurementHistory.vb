' A business object for one fund-raising procurement history record, which keeps every value
' through the inherited Getter and Setter by column name rather than in fields of its own. All
' constructors forward to BusinessObject, so a record can be created empty, attached to a
' collection with or without a data row, built from a schema, or rebuilt during deserialization.
' The two code values each have a typed property and a string property, and the string setters
' look the text up in the current code's list and then assign through the typed property.
' PropertyDescriptors returns the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
''' <summary>
''' The info/context constructor below is the one the serializer calls when it rebuilds a record
''' from the data captured under this Serializable attribute.
''' </summary>
<Serializable(), System.ComponentModel.Description("Fund Raising Procurement History")> _
Public Class FundRaisingProcurementHistory
    Inherits BusinessObject
    Implements IFundRaisingProcurementHistory

#Region " CTors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, the same base call the next constructor makes with a real
        ' DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds these records; the base class reads this
            ' override.
            Return GetType(FundRaisingProcurementHistories)
        End Get
    End Property

    Public Overridable Property FundRaisingProcurementHistoryId() As Long Implements IFundRaisingProcurementHistory.FundRaisingProcurementHistoryId
        Get
            ' Getter returns an Object, so CType turns a stored Nothing into 0, and throws
            ' InvalidCastException if the value cannot become a Long; the other Long and Date
            ' getters behave the same way.
            Return CType(Getter("FundRaisingProcurementHistoryId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingProcurementHistoryId", Value)
        End Set
    End Property

    Public Overridable Property ProcurementTransactionCode() As ICode Implements IFundRaisingProcurementHistory.ProcurementTransactionCode
        Get
            Return CType(Getter("ProcurementTransactionCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ProcurementTransactionCode", Value)
        End Set
    End Property

    Public Property ProcurementTransactionCodeString() As String Implements IFundRaisingProcurementHistory.ProcurementTransactionCodeString
        Get
            ' Reads the same ProcurementTransactionCode column as the typed property, but with the
            ' extra True argument, and casts the result to String, so both properties reflect one
            ' stored value.
            Return CType(Getter("ProcurementTransactionCode", True), String)
        End Get
        Set(ByVal Value as String)
            ' The current code object must not be Nothing, because its List does the lookup; the
            ' match is turned into a code object and assigned through the typed property, so it
            ' reaches Setter on the shared column.
            ProcurementTransactionCode = ProcurementTransactionCode.List.Item(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property TransactionDate() As Date Implements IFundRaisingProcurementHistory.TransactionDate
        Get
            Return CType(Getter("TransactionDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("TransactionDate", Value)
        End Set
    End Property

    Public Overridable Property TransactionQuantity() As Long Implements IFundRaisingProcurementHistory.TransactionQuantity
        Get
            Return CType(Getter("TransactionQuantity"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("TransactionQuantity", Value)
        End Set
    End Property

    Public Overridable Property FundRaisingProcurementDetailId() As Long Implements IFundRaisingProcurementHistory.FundRaisingProcurementDetailId
        Get
            Return CType(Getter("FundRaisingProcurementDetailId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingProcurementDetailId", Value)
        End Set
    End Property

    Public Overridable Property AdjustmentReasonCode() As ICode Implements IFundRaisingProcurementHistory.AdjustmentReasonCode
        Get
            Return CType(Getter("AdjustmentReasonCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("AdjustmentReasonCode", Value)
        End Set
    End Property

    Public Property AdjustmentReasonCodeString() As String Implements IFundRaisingProcurementHistory.AdjustmentReasonCodeString
        Get
            ' Like ProcurementTransactionCodeString, this shares its column with
            ' AdjustmentReasonCode.
            Return CType(Getter("AdjustmentReasonCode", True), String)
        End Get
        Set(ByVal Value as String)
            ' Needs AdjustmentReasonCode to be set already, since its List does the lookup for
            ' Value.
            AdjustmentReasonCode = AdjustmentReasonCode.List.Item(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property Comments() As String Implements IFundRaisingProcurementHistory.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit columns have no setter here, so their values come only from the stored data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingProcurementHistory.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingProcurementHistory.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingProcurementHistory.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingProcurementHistory.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit columns; callers cannot change it through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingProcurementHistory.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable Property FundRaisingEventMasterId() As Long Implements IFundRaisingProcurementHistory.FundRaisingEventMasterId
        Get
            Return CType(Getter("FundRaisingEventMasterId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingEventMasterId", Value)
        End Set
    End Property

    Public Overridable Property FundRaisingProcurementLocationId() As Long Implements IFundRaisingProcurementHistory.FundRaisingProcurementLocationId
        Get
            Return CType(Getter("FundRaisingProcurementLocationId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingProcurementLocationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads its own FundRaisingFunctionInfo column, not FundRaisingEventMasterId; casting a
    ''' Nothing result to the interface gives Nothing rather than an error.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingFunctionInfo() As IFundRaisingEventMaster Implements IFundRaisingProcurementHistory.FundRaisingFunctionInfo
        Get
            Return CType(Getter("FundRaisingFunctionInfo"), IFundRaisingEventMaster)
        End Get
    End Property

    Public Overridable ReadOnly Property FundRaisingProcurementLocationInfo() As IFundRaisingProcurementLocation Implements IFundRaisingProcurementHistory.FundRaisingProcurementLocationInfo
        Get
            Return CType(Getter("FundRaisingProcurementLocationInfo"), IFundRaisingProcurementLocation)
        End Get
    End Property

#End Region

#Region " Collection "

    ''' <summary>
    ''' Shadows the base method of the same name; it filters for properties marked Bindable(True)
    ''' and orders them by the name list below.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim _cache As System.ComponentModel.PropertyDescriptorCollection
        Dim _props As System.ComponentModel.PropertyDescriptorCollection
        Dim _attrs() As System.Attribute
        _attrs = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}

        ' The bound 13 gives 14 slots, indices 0 to 13, one per name; adding a name means raising
        ' the bound.
        Dim orderedProperties(13) As String
        orderedProperties(0) = "FundRaisingProcurementHistoryId"
        orderedProperties(1) = "ProcurementTransactionCode"
        orderedProperties(2) = "TransactionDate"
        orderedProperties(3) = "TransactionQuantity"
        orderedProperties(4) = "FundRaisingProcurementDetailId"
        orderedProperties(5) = "AdjustmentReasonCode"
        orderedProperties(6) = "Comments"
        orderedProperties(7) = "AddedBy"
        orderedProperties(8) = "AddedOn"
        orderedProperties(9) = "ChangedBy"
        orderedProperties(10) = "ChangedOn"
        orderedProperties(11) = "ConcurrencyId"
        orderedProperties(12) = "FundRaisingEventMasterId"
        orderedProperties(13) = "FundRaisingProcurementLocationId"

        ' Maps the interface to its API type, then asks the type cache for that type's properties
        ' that carry the Bindable(True) attribute.
        _props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingProcurementHistory)), _attrs)

        ' Sort with a name array puts the listed names first in array order, then sorts the rest
        ' alphabetically; for example, any bindable property missing from the list, such as
        ' ProcurementTransactionCodeString, would come after FundRaisingProcurementLocationId.
        _cache = _props.Sort(orderedProperties)

        ' A new sorted collection is built on every call; the original _props collection is left
        ' as it was.
        Return _cache
    End Function

#End Region

End Class
End Namespace
