' Extends the order-line summary view with a cached list of AR transactions for the same receipt,
' order and order line.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations
Namespace AccountingInfo
  <Serializable()>
  Public Class AROrderlineSummaryView
    Inherits Generated.AccountingInfo.AROrderlineSummaryView

#Region "CONSTRUCTORS"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

    Private _ReceiptAnalysisTransactions As IARTransactions
    ''' <summary>
    ''' Reuses the cached list only when it is nonempty and its first row has this view's order
    ''' number and line; the receipt number is not compared. Otherwise it queries ARTransactions
    ''' filtered by receipt, order, line and the four listed transaction type codes, so an empty
    ''' result is queried again on every read.
    ''' </summary>
    Public Overrides ReadOnly Property ReceiptAnalysisTransactions() As IARTransactions
      Get
        If _ReceiptAnalysisTransactions IsNot Nothing AndAlso _ReceiptAnalysisTransactions.Count > 0 AndAlso _ReceiptAnalysisTransactions(0).OrderNumber = OrderNumber AndAlso _ReceiptAnalysisTransactions(0).OrderLineNumber = OrderLineNumber Then Return _ReceiptAnalysisTransactions
        _ReceiptAnalysisTransactions = Nothing
        _ReceiptAnalysisTransactions = DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
        With _ReceiptAnalysisTransactions
          .Filter.Add("ReceiptNumber", CStr(Me.ReceiptNumber))
          .Filter.Add("OrderNumber", Me.OrderNumber)
          .Filter.Add("OrderLineNumber", CStr(Me.OrderLineNumber))
          .Filter.Add("TransactionTypeCode", QueryOperatorEnum.In, "'1','2','3','9'")
          .Fill()
        End With
        Return _ReceiptAnalysisTransactions
      End Get
    End Property

  End Class

End Namespace
