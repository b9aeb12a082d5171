' Extends a walker transaction view so that, after a fill, its remaining amount reflects the
' manual credits already recorded for its order line. OnFillComplete subtracts the total of those
' credits from the amount received. When nothing remains, it makes the credit amount read-only on
' each individual walker from EventIndividualWalkers. Setting RemainingAmount through this class
' raises a property change notification.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingWalkerTransactionsView
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingWalkerTransactionsView

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides ReadOnly Property EventIndividualWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList
        Get
            Dim Indwalkers As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList = MyBase.EventIndividualWalkers
            Return Indwalkers
        End Get
    End Property

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Assigns through MyBase, so the notifying setter below is not used here. For example, 100
        ' received with manual credits of 60 and 40 gives 0 and CreditAmount becomes read-only; 30
        ' in credits gives 70 and leaves it editable.
        MyBase.RemainingAmount = MyBase.AmountReceived - GetCreditAmount()
        EnableDisableCreditAmountProperty(MyBase.RemainingAmount <= 0)
    End Sub


    Private Function GetIndividualWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
        Dim EventIndividualWalkers As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants = Nothing
        EventIndividualWalkers = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventRegistrants")
        EventIndividualWalkers.Filter.Add("FundRaisingEventDetailId", Me.FundRaisingEventDetailId)
        EventIndividualWalkers.Filter.Add("RegisteredAsCode", "INDIV")
        EventIndividualWalkers.Fill()
        Return EventIndividualWalkers
    End Function

    Public Overrides Property RemainingAmount() As Decimal
        Get
            Return MyBase.RemainingAmount
        End Get
        Set(ByVal Value As Decimal)
            MyBase.RemainingAmount = Value
            Me.NotifyPropertyChanged("RemainingAmount")
        End Set
    End Property

    ''' <summary>
    ''' Sets the flag both ways, so a later fill with a positive remaining amount makes the walkers'
    ''' credit amounts editable again.
    ''' </summary>
    Private Sub EnableDisableCreditAmountProperty(ByVal IsReadOnly As Boolean)
        Dim EventIndividualWalker As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView
        For Each EventIndividualWalker In EventIndividualWalkers
            EventIndividualWalker.ReadOnly("CreditAmount") = IsReadOnly
        Next

    End Sub

    ''' <summary>
    ''' Sums CREDIT_AMOUNT over FND_CREDIT rows selected by this view's order number, order line
    ''' number and the credit type code "MANUAL".
    ''' </summary>
    Private Function GetCreditAmount() As Decimal
        Dim ogRequest As SqlObjects.ISelectRequest
        Dim orsResults As SqlObjects.IQueryResult = Nothing
        GetCreditAmount = 0

        ogRequest = New SqlObjects.SelectRequest("oRequest")
        With ogRequest
            .Tables.Add("FND_CREDIT")
            .Tables("FND_CREDIT").ResultColumns.Add("CREDIT_AMOUNT")
            .Parameters.Add(New SqlObjects.ParameterItem("FND_CREDIT", "ORDER_NO", "pORDER_NO", MyBase.OrderNumber))
            .Parameters.Add(New SqlObjects.ParameterItem("FND_CREDIT", "ORDER_LINE_NO", "pORDER_LINE_NO", MyBase.OrderLineNumber))
            .Parameters.Add(New SqlObjects.ParameterItem("FND_CREDIT", "CREDIT_TYPE_CODE", "pCREDIT_TYPE_CODE", "MANUAL"))
        End With
        orsResults = [Global].App.Execute(ogRequest)

        ' The sum stays 0 when the request fails, returns no data set, or returns other than
        ' exactly one table.
        If Not orsResults Is Nothing AndAlso orsResults.Success = True AndAlso Not orsResults.DataSet Is Nothing AndAlso orsResults.DataSet.Tables.Count = 1 Then
            Dim dr As DataRow
            For Each dr In orsResults.DataSet.Tables(0).Rows
                GetCreditAmount = GetCreditAmount + CType(dr("CREDIT_AMOUNT"), Decimal)
            Next
        End If
    End Function

End Class
End Namespace
