' Gives each registrant row a credit amount tied to its parent walker transaction, and keeps that
' parent's remaining amount balanced as credits change. After a fill, the amount is looked up from
' the first fund-raising credit matching the parent's order number and line. Later edits pass a
' balance check, and the difference is moved into or out of the parent's RemainingAmount. All of
' this runs only when the parent object is an IFundRaisingWalkerTransactionsView; otherwise the
' value is just cached.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingEventRegistrantsView
    Inherits Generated.FundRaisingInfo.FundRaisingEventRegistrantsView

#Region " Properties "
    ''' <summary>
    ''' Holds the credit amount that the getter returns, rather than the base class value;
    ''' GetCreditAmount and the setter both write it.
    ''' </summary>
    Private _CreditAmount As Decimal
    ''' <summary>
    ''' Loads the stored credit once the row is filled, writing it through the base setter so the
    ''' balance logic below does not adjust the parent's remaining amount.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IFundRaisingWalkerTransactionsView Then
            MyBase.CreditAmount = GetCreditAmount()
        End If
    End Sub

    Public Overrides Property CreditAmount As Decimal
        Get
            Return _CreditAmount
        End Get
        Set(value As Decimal)
            ' Example: the parent has 100 remaining and the current credit is 30, so a new value
            ' of 50 passes (50 <= 130). The remainder becomes 100 + (30 - 50) = 80, and 50 is
            ' stored. A value of 200 fails the check and is dropped silently.
            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IFundRaisingWalkerTransactionsView Then
                'Bug 20131
                If CheckForCreditAmountBalance(value) AndAlso _CreditAmount <> value Then
                    Dim Remainder As Decimal
                    Remainder = CType(ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount
                    Remainder += (_CreditAmount - value)
                    _CreditAmount = value
                    CType(ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount = Remainder
                ElseIf CheckForCreditAmountBalance(value) Then
                    ' Reached when the value passes the check but equals the current credit, so
                    ' the parent's remainder is left unchanged.
                    _CreditAmount = value
                End If
                'End Bug 20131
            End If
            ' Raised even when the value was rejected or the parent is not a walker transaction,
            ' so bound views re-read the unchanged amount.
            NotifyPropertyChanged("CreditAmount")
        End Set
    End Property

#End Region

#Region " Methods "
    Private Function GetCreditAmount() As Decimal
        Dim EventWalkerDetails As IFundRaisingWalkerTransactionsView
        Dim Properties = New System.Collections.Specialized.ListDictionary()
        Dim FundRaisingCredit As IFundRaisingCredit = Nothing
        Dim FRAFundRaisingCredits As IFundRaisingCredits

        EventWalkerDetails = Nothing

        If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IFundRaisingWalkerTransactionsView Then
            EventWalkerDetails = CType(ParentObject, IFundRaisingWalkerTransactionsView)
        End If

        If EventWalkerDetails Is Nothing Then GetCreditAmount = _CreditAmount

        ' Loads the credits for the parent's order, filtered by order number and by order line
        ' number converted to a string.
        FRAFundRaisingCredits = CType(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingCredits"), IFundRaisingCredits)
        If Not FRAFundRaisingCredits Is Nothing Then
            With FRAFundRaisingCredits
                .Filter.Add("OrderNumber", EventWalkerDetails.OrderNumber)
                .Filter.Add("OrderLineNumber", CType(EventWalkerDetails.OrderLineNumber, String))
                .Fill()
            End With
        End If

        ' Only the first matching credit is used, and its amount is cached in _CreditAmount; with
        ' no match, the cached value is returned unchanged.
        If Not FRAFundRaisingCredits Is Nothing AndAlso FRAFundRaisingCredits.Count > 0 Then
            GetCreditAmount = FRAFundRaisingCredits(0).CreditAmount
            _CreditAmount = GetCreditAmount
        Else
            Return _CreditAmount
        End If

    End Function
    'bug#20131
    Private Function CheckForCreditAmountBalance(ByVal NewAmount As Decimal) As Boolean
        ' The current credit is added back because it would be released on replacement. When the
        ' test fails, the function ends without Return, so VB yields False. Callers reach this
        ' only after checking the parent's type, since the cast needs it.
        If NewAmount <= CType(ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount + _CreditAmount Then
            Return True
        End If
    End Function
    'End bug#20131
#End Region


#Region " Constructors "

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor for use when deserializing and for Null object setup.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase to add new object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase.Fill() to add object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    ''' <param name="Row">The DataRow from which to fill property data.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used for Null Object setup.
    ''' </summary>
    ''' <param name="Schema">A ISchema instance used for Null Object setup.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region
End Class

End Namespace
