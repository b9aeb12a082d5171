' A business object for one commission detail under an order detail line, exposing each stored
' column as a typed property that reads through the base class's Getter and writes through its
' Setter, keyed by column name. The constructors all defer to BusinessObject, so an instance can
' be made on its own, inside a collection, bound to an existing DataRow, from a schema, or by
' deserialization. Each code-valued column appears twice: as an ICode property and as a String
' property that reads the same column with a second Getter argument of True and, on set, looks the
' text up in the current code's List. ContainerType links the object to
' OrderDetailCommissionDetails, and PropertyDescriptors supplies bindable property metadata in a
' fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

    ''' <summary>
    ''' The Serializable attribute and the SerializationInfo constructor below work as a pair; .NET
    ''' serialization of this type needs both.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Order Detail Commission Detail")> _
    Public Class OrderDetailCommissionDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Nothing is passed as the row, so the object is attached to the collection but starts
        ''' with no DataRow behind it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Used when the data already exists as a row, so the properties read and write that row
        ''' through the base class.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores state from info, and this class
        ''' adds no fields of its own to restore.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Reports the collection type that holds instances of this object, so base code can tell
        ''' which container class to use.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(OrderDetailCommissionDetails)
            End Get
        End Property

#Region " Properties "

        ''' <summary>
        ''' Every property follows this pattern: Getter returns an Object that CType converts, so a
        ''' Nothing result becomes 0, False or an empty Date for value types, while a value of
        ''' another kind raises InvalidCastException.
        ''' </summary>
        Public Overridable Property OrderDetailCommissionDetailId As Long Implements IOrderDetailCommissionDetail.OrderDetailCommissionDetailId
            Get
                Return CType(Getter("OrderDetailCommissionDetailId"), Long)

            End Get
            Set(Value As Long)
                Setter("OrderDetailCommissionDetailId", Value)

            End Set

        End Property

        Public Overridable Property OrderDetailCommissionId As Long Implements IOrderDetailCommissionDetail.OrderDetailCommissionId
            Get
                Return CType(Getter("OrderDetailCommissionId"), Long)

            End Get
            Set(Value As Long)
                Setter("OrderDetailCommissionId", Value)

            End Set

        End Property

        ''' <summary>
        ''' The stored value is an ICode object, not its text; the CommissionActivityCodeString
        ''' property below gives the string view of the same column.
        ''' </summary>
        Public Overridable Property CommissionActivityCode As ICode Implements IOrderDetailCommissionDetail.CommissionActivityCode
            Get
                Return CType(Getter("CommissionActivityCode"), ICode)

            End Get
            Set(Value As ICode)
                Setter("CommissionActivityCode", Value)

            End Set

        End Property

        ''' <summary>
        ''' This property is not Overridable, but its setter assigns through the Overridable
        ''' CommissionActivityCode, so an override of that property also governs string assignments.
        ''' </summary>
        Public Property CommissionActivityCodeString As String Implements IOrderDetailCommissionDetail.CommissionActivityCodeString
            Get
                Return CType(Getter("CommissionActivityCode", True), String)

            End Get
            Set(Value As String)
                ' The lookup runs against the List of the code currently held, so
                ' CommissionActivityCode must already be a code object; when it is Nothing, this
                ' line throws NullReferenceException before any lookup.
                CommissionActivityCode = CommissionActivityCode.List.Item(Value).ToCodeObject
            End Set

        End Property

        Public Overridable Property CommissionActivityDate As Date Implements IOrderDetailCommissionDetail.CommissionActivityDate
            Get
                Return CType(Getter("CommissionActivityDate"), Date)

            End Get
            Set(Value As Date)
                Setter("CommissionActivityDate", Value)

            End Set

        End Property

        Public Overridable Property AdjustmentReasonCode As ICode Implements IOrderDetailCommissionDetail.AdjustmentReasonCode
            Get
                Return CType(Getter("AdjustmentReasonCode"), ICode)

            End Get
            Set(Value As ICode)
                Setter("AdjustmentReasonCode", Value)

            End Set

        End Property

        Public Property AdjustmentReasonCodeString As String Implements IOrderDetailCommissionDetail.AdjustmentReasonCodeString
            Get
                Return CType(Getter("AdjustmentReasonCode", True), String)

            End Get
            Set(Value As String)
                ' As with the activity code, AdjustmentReasonCode must hold a code object first,
                ' because its List is the only lookup source for the new value.
                AdjustmentReasonCode = AdjustmentReasonCode.List.Item(Value).ToCodeObject
            End Set

        End Property

        Public Overridable Property CommissionActivityStatusCode As ICode Implements IOrderDetailCommissionDetail.CommissionActivityStatusCode
            Get
                Return CType(Getter("CommissionActivityStatusCode"), ICode)

            End Get
            Set(Value As ICode)
                Setter("CommissionActivityStatusCode", Value)

            End Set

        End Property

        Public Property CommissionActivityStatusCodeString As String Implements IOrderDetailCommissionDetail.CommissionActivityStatusCodeString
            Get
                Return CType(Getter("CommissionActivityStatusCode", True), String)

            End Get
            Set(Value As String)
                ' The matched entry is turned into a code object by ToCodeObject and stored via
                ' the ICode property, so it ends in the same Setter call as a direct assignment.
                CommissionActivityStatusCode = CommissionActivityStatusCode.List.Item(Value).ToCodeObject
            End Set

        End Property

        Public Overridable Property CommissionActivityStatusDate As Date Implements IOrderDetailCommissionDetail.CommissionActivityStatusDate
            Get
                Return CType(Getter("CommissionActivityStatusDate"), Date)

            End Get
            Set(Value As Date)
                Setter("CommissionActivityStatusDate", Value)

            End Set

        End Property

        ''' <summary>
        ''' The percent and the amounts are kept as separate stored columns, and nothing in this
        ''' class derives one from another.
        ''' </summary>
        Public Overridable Property CommissionPercent As Decimal Implements IOrderDetailCommissionDetail.CommissionPercent
            Get
                Return CType(Getter("CommissionPercent"), Decimal)

            End Get
            Set(Value As Decimal)
                Setter("CommissionPercent", Value)

            End Set

        End Property

        Public Overridable Property BaseCommissionableAmount As Decimal Implements IOrderDetailCommissionDetail.BaseCommissionableAmount
            Get
                Return CType(Getter("BaseCommissionableAmount"), Decimal)

            End Get
            Set(Value As Decimal)
                Setter("BaseCommissionableAmount", Value)

            End Set

        End Property

        Public Overridable Property CommissionPriceSourceCode As ICode Implements IOrderDetailCommissionDetail.CommissionPriceSourceCode
            Get
                Return CType(Getter("CommissionPriceSourceCode"), ICode)

            End Get
            Set(Value As ICode)
                Setter("CommissionPriceSourceCode", Value)

            End Set

        End Property

        Public Property CommissionPriceSourceCodeString As String Implements IOrderDetailCommissionDetail.CommissionPriceSourceCodeString
            Get
                Return CType(Getter("CommissionPriceSourceCode", True), String)

            End Get
            Set(Value As String)
                ' Uses CommissionPriceSourceCode.List, so an unset price source code cannot be set
                ' from text.
                CommissionPriceSourceCode = CommissionPriceSourceCode.List.Item(Value).ToCodeObject
            End Set

        End Property

        Public Overridable Property BaseCommissionAmount As Decimal Implements IOrderDetailCommissionDetail.BaseCommissionAmount
            Get
                Return CType(Getter("BaseCommissionAmount"), Decimal)

            End Get
            Set(Value As Decimal)
                Setter("BaseCommissionAmount", Value)

            End Set

        End Property

        ''' <summary>
        ''' Stored as given; no property in this class reads ManualUpdateFlag or OverrideFlag to
        ''' change its behaviour.
        ''' </summary>
        Public Overridable Property ManualUpdateFlag As Boolean Implements IOrderDetailCommissionDetail.ManualUpdateFlag
            Get
                Return CType(Getter("ManualUpdateFlag"), Boolean)

            End Get
            Set(Value As Boolean)
                Setter("ManualUpdateFlag", Value)

            End Set

        End Property

        Public Overridable Property CommissionPaymentId As Long Implements IOrderDetailCommissionDetail.CommissionPaymentId
            Get
                Return CType(Getter("CommissionPaymentId"), Long)

            End Get
            Set(Value As Long)
                Setter("CommissionPaymentId", Value)

            End Set

        End Property

        Public Overridable Property CommissionPaymentStatusCode As ICode Implements IOrderDetailCommissionDetail.CommissionPaymentStatusCode
            Get
                Return CType(Getter("CommissionPaymentStatusCode"), ICode)

            End Get
            Set(Value As ICode)
                Setter("CommissionPaymentStatusCode", Value)

            End Set

        End Property

        Public Property CommissionPaymentStatusCodeString As String Implements IOrderDetailCommissionDetail.CommissionPaymentStatusCodeString
            Get
                Return CType(Getter("CommissionPaymentStatusCode", True), String)

            End Get
            Set(Value As String)
                ' Lookup against CommissionPaymentStatusCode.List, which needs a current code
                ' object just like the other String setters.
                CommissionPaymentStatusCode = CommissionPaymentStatusCode.List.Item(Value).ToCodeObject
            End Set

        End Property

        Public Overridable Property OverrideFlag As Boolean Implements IOrderDetailCommissionDetail.OverrideFlag
            Get
                Return CType(Getter("OverrideFlag"), Boolean)

            End Get
            Set(Value As Boolean)
                Setter("OverrideFlag", Value)

            End Set

        End Property

        Public Overridable Property Comments As String Implements IOrderDetailCommissionDetail.Comments
            Get
                Return CType(Getter("Comments"), String)

            End Get
            Set(Value As String)
                Setter("Comments", Value)

            End Set

        End Property

        ''' <summary>
        ''' The audit properties from AddedBy through ChangedOn have no setter, so their values come
        ''' only from the loaded row or state.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IOrderDetailCommissionDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)

            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IOrderDetailCommissionDetail.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)

            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IOrderDetailCommissionDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)

            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IOrderDetailCommissionDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)

            End Get
        End Property

        ''' <summary>
        ''' Read-only, so callers cannot alter ConcurrencyId; it changes only through whatever the
        ''' base class loads.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IOrderDetailCommissionDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)

            End Get
        End Property

#End Region

#Region " Property Descriptors "

        ''' <summary>
        ''' Returns descriptors for the bindable properties of the API type mapped to
        ''' IOrderDetailCommissionDetail, ordered by the names listed here.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' In VB the bound 20 gives 21 slots, indices 0 to 20, one per column below; adding a
            ' column means raising the bound and adding a name.
            Dim names(20) As String
            Dim atts(0) As System.Attribute

            ' Only column names appear here; the String companions of the code properties are not
            ' listed, so their place in the result is left to Sort.
            names(0) = "OrderDetailCommissionDetailId"
            names(1) = "OrderDetailCommissionId"
            names(2) = "CommissionActivityCode"
            names(3) = "CommissionActivityDate"
            names(4) = "AdjustmentReasonCode"
            names(5) = "CommissionActivityStatusCode"
            names(6) = "CommissionActivityStatusDate"
            names(7) = "CommissionPercent"
            names(8) = "BaseCommissionableAmount"
            names(9) = "CommissionPriceSourceCode"
            names(10) = "BaseCommissionAmount"
            names(11) = "ManualUpdateFlag"
            names(12) = "CommissionPaymentId"
            names(13) = "CommissionPaymentStatusCode"
            names(14) = "OverrideFlag"
            names(15) = "Comments"
            names(16) = "AddedBy"
            names(17) = "AddedOn"
            names(18) = "ChangedBy"
            names(19) = "ChangedOn"
            names(20) = "ConcurrencyId"
            ' This single attribute is the only entry in atts, which is passed to GetProperties
            ' together with the resolved type.
            atts(0) = New System.ComponentModel.BindableAttribute(True)


            ' The type is resolved from the interface rather than taken as this class, so whatever
            ' class App maps the interface to supplies the properties, and Sort then orders them
            ' by the names array.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail)), atts).Sort(names)
        End Function

#End Region

    End Class

End Namespace
