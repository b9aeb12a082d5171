' After a successful save of event forecasts, recomputes each company forecast as the sum of its
' teams' forecasts. Team forecasts not flagged to take their forecast by company are grouped by
' constituent master customer, sub customer and event detail. Each distinct group gets one SQL
' batch that sums the team rows for that constituent and event and writes the sums into the
' constituent's own forecast row. All batches are collected in one RequestSet and handed to
' SaveData together after the enumeration ends.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports SF = SFBulkAPIConnector
Imports PD = Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess

Namespace FundRaisingInfo
#Region "FundRaisingEventForecasts"

    <Serializable()> Partial Public Class FundRaisingEventForecasts
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventForecasts


#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Methods"
        ''' <summary>
        ''' Handles the base AfterSave event; when SaveSuccessful is False nothing is queued or
        ''' saved.
        ''' </summary>
        Private Sub FundRaisingEventForecasts_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave

            '4081 when we update the team event forecasts going to make sure their company forecast equals the sum of the team forecasts

            Dim Req As RequestSet = Nothing
            Dim SimpleRequest As SimpleRequest = Nothing
            ' Keys already queued in this call, created on the first qualifying forecast.
            Dim CompanyList As ArrayList = Nothing
            Dim IsNew As Boolean = True

            If SaveSuccessful Then

                Dim Enum1 As IEnumerator(Of IBusinessObject) = Me.GetEnumerator
                While Enum1.MoveNext

                    With CType(Enum1.Current, IFundRaisingEventForecast)
                        ' Only forecasts whose type code string equals TEAM, as StringsEqual
                        ' judges, take part.
                        If StringsEqual(.ForecastTypeCodeString, "TEAM") Then
                            If Not .GetForecastByCompanyFlag Then 'assuming one/company and computed...
                                If Not CompanyList Is Nothing Then
                                    ' IsNew is True when the key is absent. For example, two team
                                    ' forecasts for master M1, sub 0 and event detail 7 share the
                                    ' key M1|0|7, so only the first one queues an update.
                                    IsNew = CompanyList.IndexOf(String.Format("{0}|{1}|{2}", .FundEventTeamLink.ConstituentMasterCustomerId, .FundEventTeamLink.ConstituentSubCustomerId, .FundRaisingEventDetailId)) = -1
                                Else
                                    CompanyList = New ArrayList
                                    IsNew = True
                                End If

                                If IsNew Then
                                    CompanyList.Add(String.Format("{0}|{1}|{2}", .FundEventTeamLink.ConstituentMasterCustomerId, .FundEventTeamLink.ConstituentSubCustomerId, .FundRaisingEventDetailId))

                                    Dim SB As New StringBuilder

                                    ' The variables are declared inside the batch so the SELECT
                                    ' and the UPDATE that follow run in the same request and share
                                    ' the sums.
                                    SB.Append("DECLARE @FOR_NUMBER_OF_REGISTRANTS INT ")
                                    SB.Append("DECLARE @FOR_CORPORATE_OTHER_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_MATCHING_GIFT_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_SPONSORSHIP_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_SNEAKER_SALES_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_TOTAL_REVENUE_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_WALKER_MONEY_AMOUNT AMOUNT ")
                                    SB.Append("DECLARE @FOR_WRAP_AROUND_AMOUNT AMOUNT ")

                                    ' Sums each forecast column over the team forecasts joined to
                                    ' their team link on event detail and team, limited to this
                                    ' event detail and this constituent.
                                    SB.Append("SELECT  ")
                                    SB.Append("@FOR_NUMBER_OF_REGISTRANTS=SUM(FOR_NUMBER_OF_REGISTRANTS), ")
                                    SB.Append("@FOR_CORPORATE_OTHER_AMOUNT=SUM(FOR_CORPORATE_OTHER_AMOUNT),  ")
                                    SB.Append("@FOR_MATCHING_GIFT_AMOUNT=SUM(FOR_MATCHING_GIFT_AMOUNT),  ")
                                    SB.Append("@FOR_SPONSORSHIP_AMOUNT=SUM(FOR_SPONSORSHIP_AMOUNT),  ")
                                    SB.Append("@FOR_SNEAKER_SALES_AMOUNT=SUM(FOR_SNEAKER_SALES_AMOUNT),  ")
                                    SB.Append("@FOR_TOTAL_REVENUE_AMOUNT=SUM(FOR_TOTAL_REVENUE_AMOUNT),  ")
                                    SB.Append("@FOR_WALKER_MONEY_AMOUNT=SUM(FOR_WALKER_MONEY_AMOUNT),  ")
                                    SB.Append("@FOR_WRAP_AROUND_AMOUNT=SUM(FOR_WRAP_AROUND_AMOUNT)  ")
                                    SB.Append("FROM  ")
                                    SB.Append("FND_EVENT_FORECAST INNER JOIN FND_EVENT_TEAM_LINK  ")
                                    SB.Append("ON  ")
                                    SB.Append("FND_EVENT_FORECAST.FND_EVENT_DETAIL_ID = FND_EVENT_TEAM_LINK.FND_EVENT_DETAIL_ID ")
                                    SB.Append("AND FND_EVENT_FORECAST.FND_EVENT_TEAM_ID=FND_EVENT_TEAM_LINK.FND_EVENT_TEAM_ID   ")
                                    ' The event detail and sub customer ids are written into the
                                    ' text as they are, while the master customer id goes through
                                    ' QuoteString.
                                    SB.Append(String.Format("AND FND_EVENT_FORECAST.FND_EVENT_DETAIL_ID={0} ", .FundRaisingEventDetailId))
                                    SB.Append(String.Format("AND FND_EVENT_TEAM_LINK.CONSTITUENT_MAST_CUST_ID={0} ", QuoteString(.FundEventTeamLink.ConstituentMasterCustomerId)))
                                    SB.Append(String.Format("AND FND_EVENT_TEAM_LINK.CONSTITUENT_SUB_CUST_ID={0} ", .FundEventTeamLink.ConstituentSubCustomerId))


                                    ' Overwrites the eight columns of the forecast row whose own
                                    ' master and sub customer ids are the constituent's, for the
                                    ' same event detail.
                                    SB.Append("UPDATE ")
                                    SB.Append("FND_EVENT_FORECAST ")
                                    SB.Append("SET ")
                                    SB.Append("FOR_NUMBER_OF_REGISTRANTS = @FOR_NUMBER_OF_REGISTRANTS, ")
                                    SB.Append("FOR_CORPORATE_OTHER_AMOUNT = @FOR_CORPORATE_OTHER_AMOUNT, ")
                                    SB.Append("FOR_MATCHING_GIFT_AMOUNT = @FOR_MATCHING_GIFT_AMOUNT, ")
                                    SB.Append("FOR_SPONSORSHIP_AMOUNT = @FOR_SPONSORSHIP_AMOUNT, ")
                                    SB.Append("FOR_SNEAKER_SALES_AMOUNT = @FOR_SNEAKER_SALES_AMOUNT, ")
                                    SB.Append("FOR_TOTAL_REVENUE_AMOUNT = @FOR_TOTAL_REVENUE_AMOUNT, ")
                                    SB.Append("FOR_WALKER_MONEY_AMOUNT = @FOR_WALKER_MONEY_AMOUNT, ")
                                    SB.Append("FOR_WRAP_AROUND_AMOUNT = @FOR_WRAP_AROUND_AMOUNT ")

                                    SB.Append("WHERE ")
                                    SB.Append(String.Format("FND_EVENT_DETAIL_ID={0} ", .FundRaisingEventDetailId))
                                    SB.Append(String.Format("AND MASTER_CUSTOMER_ID={0} ", QuoteString(.FundEventTeamLink.ConstituentMasterCustomerId)))
                                    SB.Append(String.Format("AND SUB_CUSTOMER_ID={0} ", .FundEventTeamLink.ConstituentSubCustomerId))


                                    ' Every queued batch uses the same request name; the
                                    ' RequestSet is created only when the first batch is added.
                                    SimpleRequest = New SimpleRequest("Company_Forecast", SB.ToString, Nothing)
                                    If Req Is Nothing Then
                                        Req = New RequestSet
                                    End If
                                    Req.Add(SimpleRequest)

                                End If 'New company

                            End If 'compute

                        End If 'Team

                    End With

                End While
                Enum1.Dispose()
                Enum1 = Nothing

                ' SaveData runs once for all groups, and is skipped when no team forecast
                ' qualified.
                If Not Req Is Nothing Then
                    SaveData(Req)
                End If


            End If

        End Sub

#End Region

    End Class
#End Region

End Namespace
