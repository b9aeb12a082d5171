' Serializable list of walker transaction views built on a generated base class, whose
' constructors only forward to that base. Each public method works on the first view in the list,
' Me(0). CreateFndCredit loads the order line behind that view and sets its soft-credit base
' record to the view's remaining amount. It then creates or updates one soft credit per sponsor
' team, team walker, company forecast and individual walker, and saves the order details. The two
' distribution methods spread the remaining amount across editable teams and then move one team's
' amount onto its walkers, and CreateFndCredit later reads these team and walker amounts.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingWalkerTransactionsViewList
    Inherits API.Generated.FundRaisingInfo.FundRaisingWalkerTransactionsViewList


#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base class rebuilds the list from the serialized info.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Builds the list as a named child of ParentObject.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

    ''' <summary>
    ''' Returns False when the order line is not found exactly once or has no credit with
    ''' SoftCreditFlag True; otherwise it returns the result of OrderDetails.Save. For each source
    ''' row, an existing credit matching the key set gets its amount overwritten. A missing credit
    ''' is added only when the source amount is above zero, so a zero amount never creates a record
    ''' but does zero an existing one.
    ''' </summary>
    Public Overrides Function CreateFndCredit() As Boolean
        Dim CurrentFndCreditView As API.FundRaisingInfo.IFundRaisingWalkerTransactionsView = Me(0)
        ' OrderDetails collection from the OrderInfo namespace, filtered to the view's order line
        ' and filled below.
        Dim OrderDetails As API.OrderInfo.IOrderDetails = CType(GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails"), API.OrderInfo.IOrderDetails)
        Dim FndEventTeamLink As API.FundRaisingInfo.IFundRaisingEventTeamLink
        Dim FndTeamWalker As API.FundRaisingInfo.IFundRaisingEventRegistrant
        Dim EventCompanyForecastDetail As API.FundRaisingInfo.IFundRaisingEventCompanyForecastView
        Dim FndWalkerView As API.FundRaisingInfo.IFundRaisingEventRegistrantsView
        Dim OrderDetail As API.OrderInfo.IOrderDetail = Nothing
        Dim ColumnNameValues As Specialized.ListDictionary
        Dim FndSoftCredit As API.FundRaisingInfo.IFundRaisingCredit = Nothing
        Dim BaseFndCredit As API.FundRaisingInfo.IFundRaisingCredit = Nothing

        BaseFndCredit = Nothing
        ColumnNameValues = New Specialized.ListDictionary

        OrderDetails.Filter.Add("OrderNumber", CurrentFndCreditView.OrderNumber)
        OrderDetails.Filter.Add("OrderLineNumber", CStr(CurrentFndCreditView.OrderLineNumber))
        OrderDetails.Fill()
        ' Exactly one match is required. With zero or several matches, OrderDetail and
        ' BaseFndCredit stay Nothing, and the method returns False before any loop dereferences
        ' OrderDetail.
        If OrderDetails.Count = 1 Then
            OrderDetail = OrderDetails(0)
            ColumnNameValues.Add("SoftCreditFlag", True)
            BaseFndCredit = OrderDetail.FundraisingCredits.FindObject(ColumnNameValues)
        End If

        If BaseFndCredit Is Nothing Then
            Return False
        End If

        ' CreditAmount is locked on the record, so the lock is lifted only for this assignment and
        ' restored right after. The same pattern guards every later update of an existing credit.
        BaseFndCredit.[ReadOnly]("CreditAmount") = False
        BaseFndCredit.CreditAmount = CurrentFndCreditView.RemainingAmount
        BaseFndCredit.[ReadOnly]("CreditAmount") = True

        '==================================================================================================
        'go through event sponsor teams
        '==================================================================================================

        ColumnNameValues.Clear()
        ' ColumnNameValues is cleared after every lookup because ListDictionary.Add throws on a
        ' duplicate key, and each pass adds the same keys again.
        For Each FndEventTeamLink In CurrentFndCreditView.EventTeams
            ColumnNameValues.Add("OrderNumber", OrderDetail.OrderNumber)
            ColumnNameValues.Add("OrderLineNumber", OrderDetail.OrderLineNumber)
            ColumnNameValues.Add("FndEventDetailID", FndEventTeamLink.FundRaisingEventDetailId)
            ColumnNameValues.Add("FundRaisingEventTeamId", FndEventTeamLink.FundRaisingEventTeamId)
            'Get the fndCredit
            FndSoftCredit = OrderDetail.FundraisingSoftCredits.FindObject(ColumnNameValues)

            ' Team credits are looked up in FundraisingSoftCredits and created in
            ' FundraisingCredits. A new one is dated today, is not payment-based, is flagged as a
            ' soft credit, and copies its description and role code from the base credit.
            If FndSoftCredit Is Nothing AndAlso FndEventTeamLink.CreditAmount > 0D Then

                ' Events WOrkflow Resolve :1183
                FndSoftCredit = OrderDetail.FundraisingCredits.AddNew
                ' A team credit goes to the order's bill-to customer, whereas walker and forecast
                ' credits go to the walker or company customer.
                FndSoftCredit.MasterCustomerId = OrderDetail.OrderMaster.BillMasterCustomerId
                FndSoftCredit.SubCustomerId = OrderDetail.OrderMaster.BillSubCustomerId
                ' .Date drops the time part of the server clock, so every credit created in this
                ' call carries the same date.
                FndSoftCredit.TransactionDate = [Global].App.ServerDateTime.Date
                FndSoftCredit.PaymentBasedFlag = False
                FndSoftCredit.SoftCreditFlag = True
                FndSoftCredit.CreditAmount = FndEventTeamLink.CreditAmount
                FndSoftCredit.DonorName = CurrentFndCreditView.DonerName
                FndSoftCredit.Description = BaseFndCredit.Description
                FndSoftCredit.CreditRoleCode.Code = BaseFndCredit.CreditRoleCodeString
            ElseIf Not FndSoftCredit Is Nothing Then
                FndSoftCredit.[ReadOnly]("CreditAmount") = False
                FndSoftCredit.CreditAmount = FndEventTeamLink.CreditAmount
                FndSoftCredit.[ReadOnly]("CreditAmount") = True
            End If
            ColumnNameValues.Clear()
            ' Each walker on the team gets its own credit, keyed by order line, event detail,
            ' customer ids and registrant id.
            For Each FndTeamWalker In FndEventTeamLink.TeamWalkRegistrants
                ColumnNameValues.Add("OrderNumber", OrderDetail.OrderNumber)
                ColumnNameValues.Add("OrderLineNumber", OrderDetail.OrderLineNumber)
                ColumnNameValues.Add("FndEventDetailID", FndEventTeamLink.FundRaisingEventDetailId)
                ColumnNameValues.Add("MasterCustomerId", FndTeamWalker.MasterCustomerId)
                ColumnNameValues.Add("SubCustomerId", FndTeamWalker.SubCustomerId)
                ColumnNameValues.Add("FundRaisingEventRegistrantId", FndTeamWalker.FundRaisingEventRegistrantId)
                'Get the fndCredit
                FndSoftCredit = OrderDetail.FundraisingCredits.FindObject(ColumnNameValues)
                If FndSoftCredit Is Nothing AndAlso FndTeamWalker.CreditAmount > 0D Then
                    FndSoftCredit = OrderDetail.FundraisingCredits.AddNew
                    FndSoftCredit.MasterCustomerId = FndTeamWalker.MasterCustomerId
                    FndSoftCredit.SubCustomerId = FndTeamWalker.SubCustomerId
                    FndSoftCredit.TransactionDate = [Global].App.ServerDateTime.Date
                    FndSoftCredit.PaymentBasedFlag = False
                    FndSoftCredit.SoftCreditFlag = True
                    FndSoftCredit.CreditAmount = FndTeamWalker.CreditAmount
                    FndSoftCredit.DonorName = CurrentFndCreditView.DonerName

                    FndSoftCredit.Description = BaseFndCredit.Description
                    FndSoftCredit.CreditRoleCode.Code = BaseFndCredit.CreditRoleCodeString
                ElseIf Not FndSoftCredit Is Nothing Then
                    FndSoftCredit.[ReadOnly]("CreditAmount") = False
                    FndSoftCredit.CreditAmount = FndTeamWalker.CreditAmount
                    FndSoftCredit.[ReadOnly]("CreditAmount") = True
                End If
                ColumnNameValues.Clear()
            Next
        Next

        '==================================================================================================
        'go through individual walkers
        '==================================================================================================
        For Each EventCompanyForecastDetail In CurrentFndCreditView.EventDetail.FundRaisingEventCompanyForecastList
            ColumnNameValues.Add("OrderNumber", OrderDetail.OrderNumber)
            ColumnNameValues.Add("OrderLineNumber", OrderDetail.OrderLineNumber)
            ColumnNameValues.Add("FndEventDetailID", EventCompanyForecastDetail.FundRaisingEventDetailId)
            ColumnNameValues.Add("MasterCustomerId", EventCompanyForecastDetail.MasterCustomerId)
            ColumnNameValues.Add("SubCustomerId", EventCompanyForecastDetail.SubCustomerId)
            ' A team id of 0, passed as Int64, limits the match to credits that carry a zero team
            ' id.
            ColumnNameValues.Add("FundRaisingEventTeamId", CType(0, Int64))

            'Get the fndCredit
            FndSoftCredit = OrderDetail.FundraisingCredits.FindObject(ColumnNameValues)
            If FndSoftCredit Is Nothing AndAlso EventCompanyForecastDetail.CreditAmount > 0D Then
                FndSoftCredit = OrderDetail.FundraisingCredits.AddNew
                FndSoftCredit.MasterCustomerId = EventCompanyForecastDetail.MasterCustomerId
                FndSoftCredit.SubCustomerId = EventCompanyForecastDetail.SubCustomerId
                FndSoftCredit.TransactionDate = [Global].App.ServerDateTime.Date
                FndSoftCredit.PaymentBasedFlag = False
                FndSoftCredit.SoftCreditFlag = True
                FndSoftCredit.CreditAmount = EventCompanyForecastDetail.CreditAmount
                FndSoftCredit.DonorName = CurrentFndCreditView.DonerName

                FndSoftCredit.Description = BaseFndCredit.Description
                FndSoftCredit.CreditRoleCode.Code = BaseFndCredit.CreditRoleCodeString
            ElseIf Not FndSoftCredit Is Nothing Then
                FndSoftCredit.[ReadOnly]("CreditAmount") = False
                FndSoftCredit.CreditAmount = EventCompanyForecastDetail.CreditAmount
                FndSoftCredit.[ReadOnly]("CreditAmount") = True
            End If
            ColumnNameValues.Clear()

        Next

        ' Individual walkers are keyed by order line, event detail and registrant id, without the
        ' customer ids.
        For Each FndWalkerView In CurrentFndCreditView.EventIndividualWalkers
            ColumnNameValues.Add("OrderNumber", OrderDetail.OrderNumber)
            ColumnNameValues.Add("OrderLineNumber", OrderDetail.OrderLineNumber)
            ColumnNameValues.Add("FndEventDetailID", FndWalkerView.FundRaisingEventDetailId)
            ColumnNameValues.Add("FundRaisingEventRegistrantId", FndWalkerView.FundRaisingEventRegistrantId)

            'Get the fndCredit
            FndSoftCredit = OrderDetail.FundraisingCredits.FindObject(ColumnNameValues)
            If FndSoftCredit Is Nothing AndAlso FndWalkerView.CreditAmount > 0D Then
                FndSoftCredit = OrderDetail.FundraisingCredits.AddNew
                FndSoftCredit.MasterCustomerId = FndWalkerView.MasterCustomerId
                FndSoftCredit.SubCustomerId = FndWalkerView.SubCustomerId
                FndSoftCredit.TransactionDate = [Global].App.ServerDateTime.Date
                FndSoftCredit.PaymentBasedFlag = False
                FndSoftCredit.SoftCreditFlag = True
                FndSoftCredit.CreditAmount = FndWalkerView.CreditAmount
                FndSoftCredit.DonorName = CurrentFndCreditView.DonerName
                FndSoftCredit.Description = BaseFndCredit.Description
                FndSoftCredit.CreditRoleCode.Code = BaseFndCredit.CreditRoleCodeString
            ElseIf Not FndSoftCredit Is Nothing Then
                FndSoftCredit.[ReadOnly]("CreditAmount") = False
                FndSoftCredit.CreditAmount = FndWalkerView.CreditAmount
                FndSoftCredit.[ReadOnly]("CreditAmount") = True
            End If
            ColumnNameValues.Clear()
        Next
        ' Every credit added or changed above is saved only through this single OrderDetails.Save
        ' call.
        If OrderDetails.Save Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' ENH00004878 - Restrict editing donor credit
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function DistributeEqualAmountToTeams() As Boolean
        ' Counts only the teams whose CreditAmount is editable, and starts at zero.
        Dim lngNumberOfTeams As Int64
        Dim curAmountToDistribute As Decimal = 0D
        Dim CurrentFndCreditView As API.FundRaisingInfo.IFundRaisingWalkerTransactionsView = Me(0)
        ' Runs only when there is at least one team and a positive remaining amount. The method
        ' returns True in every case.
        If CurrentFndCreditView.EventTeams.Count > 0 AndAlso CurrentFndCreditView.RemainingAmount > 0D Then
            Dim eventSponsorTeamLink As API.FundRaisingInfo.IFundRaisingEventTeamLink

            For Each eventSponsorTeamLink In CurrentFndCreditView.EventTeams
                ' Teams with a locked CreditAmount are left out of both the count and the share.
                If Not eventSponsorTeamLink.[ReadOnly]("CreditAmount") Then
                    lngNumberOfTeams = lngNumberOfTeams + 1
                End If
            Next
            If lngNumberOfTeams > 0 Then
                ' Decimal division without rounding. For example, 100 split over 3 editable teams
                ' gives each team 33.3333333333333333333333333333, so the total can differ from
                ' 100 in the last digit. The share is added to the existing amount, so a second
                ' call distributes the remaining amount again.
                curAmountToDistribute = CurrentFndCreditView.RemainingAmount / lngNumberOfTeams
                For Each eventSponsorTeamLink In CurrentFndCreditView.EventTeams
                    If Not eventSponsorTeamLink.[ReadOnly]("CreditAmount") Then
                        eventSponsorTeamLink.CreditAmount = eventSponsorTeamLink.CreditAmount + curAmountToDistribute
                    End If
                Next
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' ENH00004878 - Restrict editing donor credit
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DistributeEqualAmountToWalkers(lngTeamID As Int64) As Boolean
        ' Works on the team in the first view whose FundRaisingEventTeamId equals lngTeamID.
        ' Nothing changes when that team is missing, has no walkers, or has no positive amount,
        ' and True is returned in every case.
        Dim CurrentFndCreditView As API.FundRaisingInfo.IFundRaisingWalkerTransactionsView = Me(0)
        Dim eventSponsorTeamLink As API.FundRaisingInfo.IFundRaisingEventTeamLink = Nothing
        Dim eventRegistrant As API.FundRaisingInfo.IFundRaisingEventRegistrant
        Dim curAmountToDistribute As Decimal

        eventSponsorTeamLink = CurrentFndCreditView.EventTeams.FindObject("FundRaisingEventTeamId", lngTeamID)

        If Not eventSponsorTeamLink Is Nothing Then
            If eventSponsorTeamLink.TeamWalkRegistrants.Count > 0 AndAlso eventSponsorTeamLink.CreditAmount > 0D Then
                ' Equal split of the team's amount. For example, 90 over 4 walkers adds 22.5 to
                ' each walker, then the team amount is set to 0 so the money moves to the walkers
                ' instead of being counted twice.
                curAmountToDistribute = eventSponsorTeamLink.CreditAmount / eventSponsorTeamLink.TeamWalkRegistrants.Count

                For Each eventRegistrant In eventSponsorTeamLink.TeamWalkRegistrants
                    ' IsAmountDistributedByTeam is True only while CreditAmount is being set and
                    ' is reset right after, so it marks just this assignment.
                    eventRegistrant.IsAmountDistributedByTeam = True
                    eventRegistrant.CreditAmount = eventRegistrant.CreditAmount + curAmountToDistribute
                    eventRegistrant.IsAmountDistributedByTeam = False
                Next
                eventSponsorTeamLink.CreditAmount = 0D
            End If
        End If
        Return True
    End Function


End Class
End Namespace
