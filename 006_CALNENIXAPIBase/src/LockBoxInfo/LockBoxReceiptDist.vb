' Extends the generated lockbox receipt distribution line so that edits mark the parent holding
' detail with status "E". Changes to ReceiptAmount, OrderNumber or OrderLineNumber set that status
' only when the value actually differs. ReceiptAmount also recomputes ActualReceiptAmount from the
' parent's exchange rate and currency. LineBalance reads a cached order-balance list that the
' order setters discard, and after a fill ReceiptAmount becomes read-only while the parent's
' status is "P".
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.LockBoxInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.LockBoxInfo

Namespace LockBoxInfo
''' <summary>
'''    Represents a LockBoxReceiptDist instance.
''' </summary>
''' <remarks>
''' </remarks>
<Serializable()>
Public Class LockBoxReceiptDist
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxReceiptDist

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Interface Properties"
    ''' <summary>
    ''' Property for current balance
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property LineBalance() As Decimal
        Get
            ' Returns 0 when there is no order number, when the line number is 0 or below, or when
            ' no balance row is found.
            Dim decLineBalance As Decimal = 0
            If Not String.IsNullOrEmpty(OrderNumber) AndAlso OrderLineNumber > 0 Then
                ' The list is filled once and reused; the OrderNumber and OrderLineNumber setters
                ' set it back to Nothing so that the next read fills it again.
                If _orderBalanceList Is Nothing Then
                    _orderBalanceList = GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderBalanceViewList")
                    _orderBalanceList.Filter.Add("OrderNumber", OrderNumber)
                    ' Add line number to the filter
                    _orderBalanceList.Filter.Add("OrderLineNumber", OrderLineNumber)
                    ' The filter uses both order number and line number, so the first row is
                    ' expected to be this line's balance.
                    _orderBalanceList.Fill()
                End If
                If _orderBalanceList IsNot Nothing AndAlso _orderBalanceList.Count > 0 Then
                    decLineBalance = _orderBalanceList.Item(0).BaseBalanceAmount ' Here we need balance amount in FF Currency
                End If
            End If
            Return decLineBalance
        End Get
    End Property
    ''' <summary>
    ''' Property for ReceiptAmount
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property ReceiptAmount() As Decimal
        Get
            Return MyBase.ReceiptAmount
        End Get
        Set(ByVal value As Decimal)
            ' The old value is compared before it is overwritten, so setting the same amount again
            ' does not change the parent's status.
            Dim bIsValuesEqual As Boolean
            Dim MyParentLockBoxHoldingDetail As ILockBoxHoldingDetail = Nothing
            bIsValuesEqual = (MyBase.ReceiptAmount = value)
            MyBase.ReceiptAmount = value
            ' If set by UI, set the Actual Amount
            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is ILockBoxHoldingDetail Then
                ' ActualReceiptAmount is recomputed only when the parent is a holding detail;
                ' otherwise it keeps its old value.
                MyParentLockBoxHoldingDetail = CType(ParentObject, ILockBoxHoldingDetail)
                ' The amount times the parent's rate is rounded for the parent's currency; for
                ' example, 100 at rate 1.25 gives 125, then rounded.
                ActualReceiptAmount = Common.Currency.Round(value * MyParentLockBoxHoldingDetail.Xrate, MyParentLockBoxHoldingDetail.CurrencyCodeString)
            End If

            If Not bIsValuesEqual Then
                SetStatusOfHoldingDetail("E")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Property for OrderNumber
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property OrderNumber() As String
        Get
            Return MyBase.OrderNumber
        End Get
        Set(ByVal value As String)
            Dim bIsValuesEqual As Boolean
            ' The comparison uses VB string equality before the store; an unchanged order number
            ' keeps both the status and the cached balance.
            bIsValuesEqual = (MyBase.OrderNumber = value)
            MyBase.OrderNumber = value
            If Not bIsValuesEqual Then
                SetStatusOfHoldingDetail("E")
                ' Drops the cached balance so that LineBalance refetches with the new filter.
                _orderBalanceList = Nothing
            End If
        End Set
    End Property
    ''' <summary>
    ''' Property for OrderLineNumber
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property OrderLineNumber() As Integer
        Get
            Return MyBase.OrderLineNumber
        End Get
        Set(ByVal value As Integer)
            Dim bIsValuesEqual As Boolean
            bIsValuesEqual = (MyBase.OrderLineNumber = value)
            MyBase.OrderLineNumber = value
            If Not bIsValuesEqual Then
                SetStatusOfHoldingDetail("E")
                ' A new line number also invalidates the cached balance list.
                _orderBalanceList = Nothing
            End If
        End Set
    End Property
#End Region

#Region "Overides"
    ''' <summary>
    '''   Validate the object
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub Validate()
        MyBase.Validate()
    End Sub

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            ' Reading this property has a side effect: whenever deletion is allowed, the parent
            ' status becomes "E", even if nothing is deleted.
            Dim bCanDelete As Boolean = MyBase.CanDelete
            If bCanDelete Then
                SetStatusOfHoldingDetail("E")
            End If
            Return bCanDelete
        End Get
    End Property

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Compared through StringsEqual; with no holding-detail parent the status is empty, so the
        ' field stays editable.
        [ReadOnly]("ReceiptAmount") = Common.Utilities.StringsEqual(GetStatusOfHoldingDetail, "P", True)
    End Sub

    Public Overrides Sub FillCompleted()
        ' Applies the same read-only rule as OnFillComplete, so both fill notifications leave the
        ' field in the same state.
        MyBase.FillCompleted()
        ' Setting ReceiptAmount property readonly if main record's status is "P"
        [ReadOnly]("ReceiptAmount") = Common.Utilities.StringsEqual(GetStatusOfHoldingDetail, "P", True)
    End Sub
#End Region

#Region "private methods"
    ''' <summary>
    ''' Service for status update
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property MyParentHoldingDetail() As ILockBoxHoldingDetail
        Get
            ' Returns Nothing when there is no parent or when the parent is some other type, and
            ' both helpers below handle that case.
            Dim DetailParent As ILockBoxHoldingDetail = Nothing

            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is ILockBoxHoldingDetail Then
                DetailParent = CType(ParentObject, ILockBoxHoldingDetail)
            End If
            Return DetailParent
        End Get
    End Property

    Private Sub SetStatusOfHoldingDetail(ByVal strStatus As String)
        Dim HoldingDetailParent As ILockBoxHoldingDetail = MyParentHoldingDetail
        ' An empty status or a missing parent makes this a no-op.
        If strStatus.Length > 0 AndAlso HoldingDetailParent IsNot Nothing Then
            HoldingDetailParent.StatusCode = HoldingDetailParent.StatusCode.List(strStatus).ToCodeObject
        End If
    End Sub

    Private Function GetStatusOfHoldingDetail() As String
        Dim HoldingDetailParent As ILockBoxHoldingDetail = MyParentHoldingDetail
        Dim strCode As String = String.Empty
        If HoldingDetailParent IsNot Nothing Then
            strCode = HoldingDetailParent.StatusCodeString
        End If
        Return strCode
    End Function
#End Region

#Region "Private collections"
''' <summary>
''' Cached by LineBalance and cleared by the OrderNumber and OrderLineNumber setters.
''' </summary>
Private _orderBalanceList As CALNENIX.API.OrderInfo.IOrderBalanceViewList
#End Region
End Class
End Namespace
