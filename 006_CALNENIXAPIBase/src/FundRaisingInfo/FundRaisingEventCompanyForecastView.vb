' Extends the generated company forecast view with a credit amount that lives in a private field
' and is kept in balance with the grandparent walker transactions view. When the grandparent is an
' IFundRaisingWalkerTransactionsView, OnFillComplete loads the saved credit through
' GetCreditAmount. Later edits to CreditAmount pass through CheckForCreditAmountBalance and move
' the difference into that view's RemainingAmount. Changing the team rollup flag raises a
' validation issue, and the response selected on that issue decides whether the change is kept.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects.CommonSelectQueries

Namespace FundRaisingInfo
    <Serializable()>
    Partial Public Class FundRaisingEventCompanyForecastView
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventCompanyForecastView

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#Region "Method Overrides"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' After the base fill, the saved credit is loaded only when the grandparent is a
            ' walker transactions view. GetCreditAmount already stores the loaded value in the
            ' private field, so the setter sees no change and leaves the parent's RemainingAmount
            ' as it was.
            If MyBase.ParentObject IsNot Nothing AndAlso MyBase.ParentObject.ParentObject IsNot Nothing Then
                If TypeOf (MyBase.ParentObject.ParentObject) Is IFundRaisingWalkerTransactionsView Then
                    MyBase.CreditAmount = GetCreditAmount()
                End If
            End If
        End Sub

#End Region

#Region "Properties"

        Public Overrides Property CompanyForecastTeamRollupFlag As Boolean
            Get
                Return MyBase.CompanyForecastTeamRollupFlag
            End Get
            Set(ByVal value As Boolean)
                Dim oldValue As Boolean = MyBase.CompanyForecastTeamRollupFlag
                MyBase.CompanyForecastTeamRollupFlag = value
                If (oldValue <> value) Then
                    ChangeCompanyForecastTeamRollupFlagIssue.Assert(True, Me)

                    ' If the issue is found, the new value stays only when its selected response
                    ' equals the No response. With no response, or any other response, the old
                    ' value is restored. The issue is then removed from the list either way.
                    Dim issue As IIssue = Me.ValidationIssues.Item(ChangeCompanyForecastTeamRollupFlagIssue.GetKey(Me))
                    If (issue IsNot Nothing) Then
                        If ((issue.Responses.SelectedResponse IsNot Nothing) AndAlso (issue.Responses.SelectedResponse.Value = issue.Responses.Item(StandardResponseEnum.No).Value)) Then
                        Else
                            MyBase.CompanyForecastTeamRollupFlag = oldValue
                        End If

                        ' remove issue from the issues list
                        Me.ValidationIssues.Remove(issue)
                    End If
                End If
            End Set
        End Property

        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.MasterCustomerId = value
            End Set
        End Property

        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal value As Integer)
                MyBase.SubCustomerId = value
                ' Setting the sub customer also refreshes LabelName from
                ' FundRaisingEventCompany.LabelName.
                Me.LabelName = FundRaisingEventCompany.LabelName
            End Set
        End Property

#End Region

#Region "Methods"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
        End Sub

#End Region

#Region "Custom Part"
        ''' <summary>
        ''' Backing store for CreditAmount. The override reads and writes this field instead of the
        ''' base property, so the getter never returns the base value.
        ''' </summary>
        Dim myPrivateCreditAmount As Decimal = 0.0

        Overrides Property CreditAmount As Decimal
            Get
                Return myPrivateCreditAmount
            End Get

            Set(ByVal value As Decimal)

                ' Outside a walker transactions view the value is ignored and the field keeps its
                ' old amount. Example: with AmountReceived 100, RemainingAmount 30 and current
                ' credit 20, setting 40 passes the check (30 + 20 - 40 = 10) and RemainingAmount
                ' becomes 10. Setting 60 would give -10, so it is rejected and nothing changes.
                If (Me.ParentObject IsNot Nothing AndAlso Me.ParentObject.ParentObject IsNot Nothing) Then
                    If (TypeOf (Me.ParentObject.ParentObject) Is IFundRaisingWalkerTransactionsView) Then

                        If (CheckForCreditAmountBalance(value) AndAlso Not (myPrivateCreditAmount = value)) Then
                            Dim newRemainingAmount As Decimal = CType(Me.ParentObject.ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount
                            newRemainingAmount = newRemainingAmount + (myPrivateCreditAmount - value)
                            myPrivateCreditAmount = value
                            CType(Me.ParentObject.ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount = newRemainingAmount

                        ElseIf (CheckForCreditAmountBalance(value)) Then
                            myPrivateCreditAmount = value
                        End If
                    End If
                End If

                ' Raised even when the value was rejected or unchanged, so bound views re-read the
                ' field.
                Me.NotifyPropertyChanged("CreditAmount")
            End Set
        End Property

        ''' <summary>
        ''' Checking if the remaining amount in the parent object (FundRaisingWalkerTransactions) >= 0
        ''' </summary>
        ''' <param name="NewAmount"></param>
        ''' <returns>if credit amount balance then return true , else false</returns>
        ''' <remarks></remarks>
        Private Function CheckForCreditAmountBalance(ByVal NewAmount As Decimal) As Boolean

            ' Callers must already have confirmed that the grandparent is a walker transactions
            ' view, because it is cast here without a check. A new amount fails if it exceeds
            ' AmountReceived, or if swapping it for the current credit would push RemainingAmount
            ' below zero.
            Dim totalAmountRecieved As Decimal = CType(Me.ParentObject.ParentObject, IFundRaisingWalkerTransactionsView).AmountReceived
            If ((NewAmount > totalAmountRecieved) Or ((CType(Me.ParentObject.ParentObject, IFundRaisingWalkerTransactionsView).RemainingAmount + (myPrivateCreditAmount - NewAmount)) < 0)) Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Gets the credit amount.
        ''' If we need to pay the Company Forecast, then CreditAmount will not be zero
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetCreditAmount() As Decimal

            Dim CreditAmount As Decimal
            Dim ProFraWalTraView As IFundRaisingWalkerTransactionsView = Nothing
            Dim FundRasCr As IFundRaisingCredit = Nothing
            Dim Filters As New System.Collections.Specialized.ListDictionary()

            If (Not Me.ParentObject Is Nothing) Then
                If (Not Me.ParentObject.ParentObject Is Nothing) Then
                    If (TypeOf (Me.ParentObject.ParentObject) Is IFundRaisingWalkerTransactionsView) Then
                        ProFraWalTraView = CType(Me.ParentObject.ParentObject, IFundRaisingWalkerTransactionsView)
                    End If
                End If
            End If

            If (ProFraWalTraView Is Nothing) Then
                CreditAmount = myPrivateCreditAmount
            End If

            ' Looks up the saved credit in FundRaisingCredits, filtered by the parent's order
            ' number and line and by this row's customer ids. The numeric keys are passed as
            ' strings.
            Dim FraCre As IFundRaisingCredits = CType(Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingCredits"), IFundRaisingCredits)
            If (FraCre IsNot Nothing) Then
                With (FraCre)
                    .Filter.Add("OrderNumber", ProFraWalTraView.OrderNumber)
                    .Filter.Add("OrderLineNumber", CStr(ProFraWalTraView.OrderLineNumber))
                    .Filter.Add("MasterCustomerId", MyBase.MasterCustomerId)
                    .Filter.Add("SubCustomerId", CStr(MyBase.SubCustomerId))
                    .Fill()
                End With
            End If

            ' The first matching credit wins and is cached in the private field. With no match,
            ' the cached amount is returned unchanged.
            If ((Not FraCre Is Nothing) AndAlso (FraCre.Count > 0)) Then
                CreditAmount = FraCre(0).CreditAmount
                myPrivateCreditAmount = CreditAmount
            Else
                CreditAmount = myPrivateCreditAmount
            End If
            Return CreditAmount
        End Function
#End Region

    End Class
End Namespace
