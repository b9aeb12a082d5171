' Holds one fundraising event forecast, either a company forecast or a team forecast, on top of a
' generated base class. Each forecast amount setter recomputes the total revenue, and the walker
' money and registrant setters also signal that the per-registrant average has changed. The
' company rollup flag controls whether company figures are entered once and split across the
' company's team forecasts, or entered per team. It also sets which side's fields are read-only.
' After a load, OnFillComplete applies that read-only state. Validate then runs the distribution
' and stamps the forecasting date.
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace FundRaisingInfo
    ''' <summary>
    ''' Marked serializable, so it also has the serialization constructor below; the constructors
    ''' only pass their arguments to the generated base.
    ''' </summary>
    <Serializable()>
    Public Class FundRaisingEventForecast
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventForecast

#Region "Constructors"

        ''' <summary>
        ''' Used when the object is deserialized; the base restores state from the serialization
        ''' info.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"

        Public Overrides Property FundRaisingEventDetailId() As Long
            Get
                Return MyBase.FundRaisingEventDetailId
            End Get
            Set(ByVal value As Long)
                ' The detail id is stored first, because the master id that follows is taken from
                ' the detail that this id resolves to.
                MyBase.FundRaisingEventDetailId = value
                'null the fund detail's master ID so the fund detail can find all master banks
                If MyBase.FundRaisingEventDetailId = 0 Then
                    Me.SetNull("FundRaisingEventMasterId")
                ElseIf Not Me.FundEventDetail Is Nothing Then
                    MyBase.FundRaisingEventMasterId = Me.FundEventDetail.FundRaisingEventMasterId
                End If

            End Set
        End Property

        ''' <summary>
        ''' Counts active team captains across the company's teams. For each team link it filters
        ''' the registrants on team id, captain flag and the active status code, then adds the
        ''' number of matches.
        ''' </summary>
        Public Overrides ReadOnly Property CompanyTeamCaptainCount() As Long
            Get
                Dim total As Long = 0
                ' One dictionary is reused for every team; it is cleared at the top of each pass
                ' so the previous team's id is not added a second time.
                Dim dict As New ListDictionary()

                For Each team As IFundRaisingEventTeamLink In Me.FundEventCompanyTeams

                    dict.Clear()
                    With dict
                        .Add("FundRaisingEventTeamId", team.FundRaisingEventTeamId)
                        .Add("TeamCaptainFlag", True)
                        .Add("RegistrantStatusCode", Constants.GetCodeValue(Constants.Codes.RegistrantStatus, "Active"))
                    End With
                    ' A Nothing result counts as zero matches rather than failing the sum.
                    Dim objs = Me.Registrants.FindAll(dict)
                    If Not objs Is Nothing Then
                        total += objs.Length
                    End If

                Next


                Return total
            End Get
        End Property

        ''' <summary>
        ''' Like the captain count, but without a role flag, so every active registrant on any
        ''' company team is counted once per team link whose id matches.
        ''' </summary>
        Public Overrides ReadOnly Property CompanyTeamWalkerCount() As Long
            Get
                Dim total As Long = 0

                Dim dict As New ListDictionary()

                For Each team As IFundRaisingEventTeamLink In Me.FundEventCompanyTeams

                    With dict
                        .Add("FundRaisingEventTeamId", team.FundRaisingEventTeamId)
                        .Add("RegistrantStatusCode", Constants.GetCodeValue(Constants.Codes.RegistrantStatus, "Active"))
                    End With
                    Dim objs = Me.Registrants.FindAll(dict)
                    ' Clearing after the search empties the shared dictionary before the next team
                    ' adds its keys again.
                    dict.Clear()
                    If Not objs Is Nothing Then
                        total += objs.Length
                    End If

                Next
                Return total
            End Get
        End Property

        ''' <summary>
        ''' Counts active team leads the same way. A fresh dictionary is built for each team, so
        ''' clearing it after the search only empties that pass's filter.
        ''' </summary>
        Public Overrides ReadOnly Property CompanyTeamLeadCount() As Long
            Get
                Dim total As Long = 0
                Dim objs As IBusinessObject() = Nothing
                Dim dict As ListDictionary
                For Each team As IFundRaisingEventTeamLink In Me.FundEventCompanyTeams

                    dict = New ListDictionary()
                    With dict
                        .Add("FundRaisingEventTeamId", team.FundRaisingEventTeamId)
                        .Add("TeamLeadFlag", True)
                        .Add("RegistrantStatusCode", Constants.GetCodeValue(Constants.Codes.RegistrantStatus, "Active"))
                    End With
                    objs = Me.Registrants.FindAll(dict)
                    dict.Clear()
                    If Not objs Is Nothing Then
                        total += objs.Length
                    End If

                Next


                Return total
            End Get
        End Property

        ''' <summary>
        ''' Returns the previous event's name, its fiscal year code and the word Actuals, separated
        ''' by spaces. It returns an empty string when no previous event detail is loaded.
        ''' </summary>
        Public Overrides ReadOnly Property PreviousWalkActualsCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundRaisingPreviousEventDetail Is Nothing Then
                    caption = FundRaisingPreviousEventDetail.EventName & " " & (FundRaisingPreviousEventDetail.FiscalYearCode.Code.ToString() & " " & "Actuals:")
                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Same as the previous walk caption but without the event name, for example a fiscal year
        ''' code followed by "Actuals:".
        ''' </summary>
        Public Overrides ReadOnly Property PreviousYearActualsCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundRaisingPreviousEventDetail Is Nothing Then
                    caption = FundRaisingPreviousEventDetail.FiscalYearCode.Code.ToString() & " " & "Actuals:"
                End If
                Return caption
            End Get
        End Property


        ''' <summary>
        ''' Builds the caption from the current event detail; empty when that detail is not loaded.
        ''' </summary>
        Public Overrides ReadOnly Property CurrentWalkActualsCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundEventDetail Is Nothing Then

                    caption = FundEventDetail.EventName & " " & (FundEventDetail.FiscalYearCode.Code.ToString() & " " & "Actuals:")

                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Fiscal year code of the current event detail plus "Actuals:", or empty when no detail is
        ''' loaded.
        ''' </summary>
        Public Overrides ReadOnly Property CurrentYearActualsCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundEventDetail Is Nothing Then

                    caption = FundEventDetail.FiscalYearCode.Code.ToString() & " " & "Actuals:"

                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Event name and fiscal year code of the current detail followed by "Forecast:"; empty
        ''' without a detail.
        ''' </summary>
        Public Overrides ReadOnly Property CurrentWalkForecastCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundEventDetail Is Nothing Then

                    caption = FundEventDetail.EventName & " " & (FundEventDetail.FiscalYearCode.Code.ToString() & " " & "Forecast:")

                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Fiscal year code of the current detail followed by "Forecast:"; empty without a detail.
        ''' </summary>
        Public Overrides ReadOnly Property CurrentYearForecastCaption() As String
            Get
                'NO Property as those are used to populate the caption controls which are read only and disables
                Dim caption As String = String.Empty
                If Not FundEventDetail Is Nothing Then

                    caption = FundEventDetail.FiscalYearCode.Code.ToString() & " " & "Forecast:"

                End If
                Return caption
            End Get
        End Property

        ''' <summary>
        ''' Setting the sub customer id links the forecast to a company customer, so the linked
        ''' label is refreshed and the type is forced to COMPANY.
        ''' </summary>
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal value As Integer)
                MyBase.SubCustomerId = value
                ' The customer object's container is told its list changed so bound lists redraw.
                ' The label name is then copied over and announced, so the UI shows the new
                ' customer.
                If Not Me.ForecastCompanyCustomerInfo Is Nothing Then
                    CType(Me.ForecastCompanyCustomerInfo, BusinessObject).Container.RaiseListChanged()
                    Me.LinkedCustomerLabelName = Me.ForecastCompanyCustomerInfo.LabelName
                    Me.NotifyPropertyChanged("LinkedCustomerLabelName")
                End If
                ' The type code is read-only, so it is unlocked just long enough to write COMPANY.
                ' Afterwards it is locked again, whatever its read-only state was before.
                If Not Me.ForecastTypeCodeString.ToUpper() = "COMPANY" Then
                    Me.[ReadOnly]("ForecastTypeCode") = False
                    Me.ForecastTypeCode.Code = "COMPANY"
                    Me.[ReadOnly]("ForecastTypeCode") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing the rollup flag can wipe forecast figures, so a change goes through a
        ''' validation issue that asks the user to confirm.
        ''' </summary>
        Public Overrides Property CompanyForecastTeamRollupFlag() As Boolean
            Get
                Return MyBase.CompanyForecastTeamRollupFlag
            End Get
            Set(ByVal Value As Boolean)
                ' The old value is kept so the change can be detected and undone if the user
                ' declines.
                Dim booOldValue As Boolean = MyBase.CompanyForecastTeamRollupFlag
                MyBase.CompanyForecastTeamRollupFlag = Value
                If booOldValue <> Value Then
                    ' Turning the flag on for a new object that already has a master customer id
                    ' skips the confirmation, and the new value simply stays.
                    If (Not booOldValue AndAlso _
                        Me.MasterCustomerId.Length > 0 AndAlso _
                        Me.IsNewObjectFlag) Then 'Do not validate if done on Constituent-Graph
                    Else
                        ' Raises the confirmation issue, then looks it up by its key to read the
                        ' user's response.
                        ChangeCompanyForecastTeamRollupFlagIssue.Assert(True, Me)
                        Dim issue As IIssue = Me.ValidationIssues(ChangeCompanyForecastTeamRollupFlagIssue.GetKey(Me))
                        If Not issue Is Nothing Then
                            ' Only an explicit Yes applies the change. Company values are zeroed
                            ' and company fields become editable when the flag is on. Each team's
                            ' forecast is then zeroed and made read-only when the flag is on, or
                            ' editable when it is off.
                            If Not issue.Responses.SelectedResponse Is Nothing AndAlso _
                                    issue.Responses.SelectedResponse.Value = issue.Responses(StandardResponseEnum.Yes).Value Then
                                SetCompanyForecastValuestoZero()
                                SetPropertiesEnableDisable(Not Value)
                                For Each oEventTeamLink As IFundRaisingEventTeamLink In Me.FundEventCompanyTeams
                                    SetTeamForecastValuesZero(oEventTeamLink)
                                    SetTeamPropertiesEnableDisable(Value, oEventTeamLink)
                                Next

                            Else

                                ' No response, or any response other than Yes, restores the old
                                ' flag value.
                                MyBase.CompanyForecastTeamRollupFlag = booOldValue

                            End If
                            ' The issue is removed after it has been handled, so the next change
                            ' raises a fresh one. If no issue was found, the new value stands and
                            ' nothing is zeroed.
                            Me.ValidationIssues.Remove(issue)
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Walker money feeds both the total revenue and the per-registrant average, so both are
        ''' refreshed after the base value is stored.
        ''' </summary>
        Public Overrides Property ForecastWalkerMoney() As Decimal
            Get
                Return MyBase.ForecastWalkerMoney
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastWalkerMoney = value
                SetForecastTotalRevenueAmount()
                Me.NotifyPropertyChanged("ForecastRegistrantAverageAmount")
            End Set
        End Property

        ''' <summary>
        ''' The registrant count only affects the average, so only that property is announced.
        ''' </summary>
        Public Overrides Property ForecastNoOfRegistrant() As Integer
            Get
                Return MyBase.ForecastNoOfRegistrant
            End Get
            Set(ByVal value As Integer)
                MyBase.ForecastNoOfRegistrant = value
                Me.NotifyPropertyChanged("ForecastRegistrantAverageAmount")
            End Set
        End Property

        ''' <summary>
        ''' This and each following amount setter stores the value and then recomputes
        ''' ForecastTotalRevenueAmount as the sum of the six amounts.
        ''' </summary>
        Public Overrides Property ForecastCorporateOtherAmount() As Decimal
            Get
                Return MyBase.ForecastCorporateOtherAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastCorporateOtherAmount = value
                SetForecastTotalRevenueAmount()
            End Set
        End Property

        Public Overrides Property ForecastMatchingGiftAmount() As Decimal
            Get
                Return MyBase.ForecastMatchingGiftAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastMatchingGiftAmount = value
                SetForecastTotalRevenueAmount()
            End Set
        End Property

        Public Overrides Property ForecastSneakerSalesAmount() As Decimal
            Get
                Return MyBase.ForecastSneakerSalesAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastSneakerSalesAmount = value
                SetForecastTotalRevenueAmount()
            End Set
        End Property

        Public Overrides Property ForecastSponsorshipAmount() As Decimal
            Get
                Return MyBase.ForecastSponsorshipAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastSponsorshipAmount = value
                SetForecastTotalRevenueAmount()
            End Set
        End Property

        Public Overrides Property ForecastWrapAroundAmount() As Decimal
            Get
                Return MyBase.ForecastWrapAroundAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ForecastWrapAroundAmount = value
                SetForecastTotalRevenueAmount()
            End Set
        End Property
        Public Overrides ReadOnly Property ForecastRegistrantAverageAmount() As Decimal
            Get
                'NO Property as this are calculated Fields based on registrant count and walker Money
                If MyBase.ForecastNoOfRegistrant <> 0 Then
                    ' Example: walker money 1000 with 8 registrants gives 125. A zero count
                    ' returns zero instead of dividing by zero.
                    Return MyBase.ForecastWalkerMoney / MyBase.ForecastNoOfRegistrant
                Else
                    Return Decimal.Zero
                End If
            End Get

        End Property

#End Region

#Region "Methods"


        ''' <summary>
        ''' Base validation runs first. A top-level company forecast with the rollup flag set then
        ''' pushes its figures down to its teams. Finally the date is stamped if the total or the
        ''' count changed.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            'Distribution 
            If Utilities.StringsEqual(Me.ForecastTypeCodeString, "COMPANY") AndAlso _
                   Me.ParentObject Is Nothing AndAlso _
                   CompanyForecastTeamRollupFlag Then
                DistributeForecastAmongTeams()
            End If

            'Date should be updated ONLY if Forecast is changed by user.
            SetLastForecastingDate()
        End Sub


        ''' <summary>
        ''' After a load, this sets which fields are editable from the rollup flag.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            ' A team forecast becomes read-only when the company forecast above it has the rollup
            ' flag set to Y, because IsTeamForecastingAllowed returns False in that case.
            If Me.ForecastTypeCodeString.ToUpper() = "TEAM" Then
                Dim Result As Boolean = Me.IsTeamForecastingAllowed()

                SetPropertiesEnableDisable(Not Result)

            ElseIf Me.ForecastTypeCodeString.ToUpper() = "COMPANY" Then
                ' For a company forecast with rollup on, the company fields stay editable and the
                ' team forecasts are locked; with rollup off it is the other way round.
                SetPropertiesEnableDisable(Not MyBase.CompanyForecastTeamRollupFlag)

                SetTeamPropertiesEnableDisable(MyBase.CompanyForecastTeamRollupFlag)
            End If
        End Sub
        ''' <summary>
        ''' Checks whether every forecast amount is strictly above its actual, and raises or clears
        ''' the ForecastGreaterThanActuals issue from that result.
        ''' </summary>
        Public Overrides Function SetForecastToCurrentActuals() As Boolean

            Dim result As Boolean = False
            result = IsAllActualLessThanForecast()
            ForecastGreaterThanActuals.Assert(result, Me)
            ' When any forecast is not above its actual, forecasts lower than their actuals are
            ' raised to match and the result becomes True, so the method returns True either way.
            If result = False Then
                SetForecastValuesToActuals()
                result = True
            End If
            Return result

        End Function

        'helper function to save space (and redundant code)
        Public Overrides Sub DistributeForecastAmongTeams()

            'decimal versions of the value (for proper division - not use the non-decimal values
            Dim dblCorpOtherForecast As Decimal = 0
            ' Splits the company figures across the company's team links. Each team except the
            ' last gets the company amount divided by the team count and rounded. The last gets
            ' the company amount minus what the earlier teams received, so the parts add back to
            ' the company total.
            Dim dblMatchingGiftForecast As Decimal = 0
            Dim dblSneakerSalesForecast As Decimal = 0
            Dim dblSponsorshipForecast As Decimal = 0
            Dim dblWalkerMoneyForecast As Decimal = 0
            Dim dblWrapAroundForecast As Decimal = 0
            ' A local Decimal starts at zero in Visual Basic, so this accumulator begins at zero
            ' like the others.
            Dim dblTotalRevenueForecast As Decimal
            Dim intRegistrantForecast As Integer = 0

            Dim TeamCount As Integer = 0


            ' Runs only for a COMPANY forecast whose team collection exists.
            If Utilities.StringsEqual(Me.ForecastTypeCodeString, "COMPANY") AndAlso _
                    Not Me.FundEventCompanyTeams Is Nothing Then

                'If company forecast has no team then it is not loaded
                If Not Me.FundEventCompanyTeams.ParentObject Is Nothing AndAlso _
                    Not Me.FundEventCompanyTeams.ParentObject.ParentObject Is Nothing AndAlso _
                   TypeOf (Me.FundEventCompanyTeams.ParentObject.ParentObject) Is IFundRaisingEventTeamLink Then

                    ' The collection is filled only when its parent's parent is a team link;
                    ' otherwise it is used as already loaded.
                    Me.FundEventCompanyTeams.Fill()

                End If

                ' The full team count is the divisor for every share, even for teams skipped
                ' below.
                TeamCount = Me.FundEventCompanyTeams.Count

                If TeamCount > 0 Then

                    ' Teams are visited by index, so the last index can be recognised as the one
                    ' that takes the remainder.
                    For teamIndex = 0 To TeamCount - 1
                        Dim oCurrentTeam As IFundRaisingEventTeamLink = Me.FundEventCompanyTeams.Item(teamIndex)

                        'If Distribution is running for 2nd time then do not run distribution again.
                        If oCurrentTeam.EventTeamForecast.Count = 1 Then
                            'Do Distribution only when Forecasts are not as desired by user.
                            If teamIndex < TeamCount - 1 Then

                                ' Example with rounding to two places: 100.00 over 3 teams gives
                                ' 33.33 to each of the first two. The sum then stands at 66.66.
                                dblCorpOtherForecast += Decimal.Round(Me.ForecastCorporateOtherAmount / TeamCount, Constants.CurrencyRoundDecimal)

                                dblMatchingGiftForecast += Decimal.Round(Me.ForecastMatchingGiftAmount / TeamCount, Constants.CurrencyRoundDecimal)

                                dblSneakerSalesForecast += Decimal.Round(Me.ForecastSneakerSalesAmount / TeamCount, Constants.CurrencyRoundDecimal)

                                dblSponsorshipForecast += Decimal.Round(Me.ForecastSponsorshipAmount / TeamCount, Constants.CurrencyRoundDecimal)

                                dblWalkerMoneyForecast += Decimal.Round(Me.ForecastWalkerMoney / TeamCount, Constants.CurrencyRoundDecimal)

                                dblWrapAroundForecast += Decimal.Round(Me.ForecastWrapAroundAmount / TeamCount, Constants.CurrencyRoundDecimal)

                                dblTotalRevenueForecast += Decimal.Round(Me.ForecastTotalRevenueAmount / TeamCount, Constants.CurrencyRoundDecimal)
                                ' The quotient is converted back to an Integer when added. For
                                ' example, 10 registrants over 3 teams adds 3 for each of the
                                ' first two teams.
                                intRegistrantForecast += (Me.ForecastNoOfRegistrant / TeamCount)

                                SetForecastPropertyValue("ForecastCorporateOtherAmount", oCurrentTeam, Decimal.Round(Me.ForecastCorporateOtherAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastMatchingGiftAmount", oCurrentTeam, Decimal.Round(Me.ForecastMatchingGiftAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastSneakerSalesAmount", oCurrentTeam, Decimal.Round(Me.ForecastSneakerSalesAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastSponsorshipAmount", oCurrentTeam, Decimal.Round(Me.ForecastSponsorshipAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastWalkerMoney", oCurrentTeam, Decimal.Round(Me.ForecastWalkerMoney / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastWrapAroundAmount", oCurrentTeam, Decimal.Round(Me.ForecastWrapAroundAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                SetForecastPropertyValue("ForecastTotalRevenueAmount", oCurrentTeam, Decimal.Round(Me.ForecastTotalRevenueAmount / TeamCount, Constants.CurrencyRoundDecimal))

                                ' The registrant share is rounded to a whole number, so a team's
                                ' count matches what was added to the running sum.
                                SetForecastPropertyValue("ForecastNoOfRegistrant", oCurrentTeam, Decimal.Round(Me.ForecastNoOfRegistrant / TeamCount))

                            Else

                                ' Continuing the example, the last team receives 100.00 minus
                                ' 66.66, which is 33.34.
                                SetForecastPropertyValue("ForecastCorporateOtherAmount", oCurrentTeam, Me.ForecastCorporateOtherAmount - dblCorpOtherForecast)

                                SetForecastPropertyValue("ForecastMatchingGiftAmount", oCurrentTeam, Me.ForecastMatchingGiftAmount - dblMatchingGiftForecast)

                                SetForecastPropertyValue("ForecastSneakerSalesAmount", oCurrentTeam, Me.ForecastSneakerSalesAmount - dblSneakerSalesForecast)

                                SetForecastPropertyValue("ForecastSponsorshipAmount", oCurrentTeam, Me.ForecastSponsorshipAmount - dblSponsorshipForecast)

                                SetForecastPropertyValue("ForecastWalkerMoney", oCurrentTeam, Me.ForecastWalkerMoney - dblWalkerMoneyForecast)

                                SetForecastPropertyValue("ForecastWrapAroundAmount", oCurrentTeam, Me.ForecastWrapAroundAmount - dblWrapAroundForecast)

                                SetForecastPropertyValue("ForecastTotalRevenueAmount", oCurrentTeam, Me.ForecastTotalRevenueAmount - dblTotalRevenueForecast)

                                ' With 10 registrants and 3 teams, the last team gets 10 minus 6,
                                ' which is 4.
                                SetForecastPropertyValue("ForecastNoOfRegistrant", oCurrentTeam, Me.ForecastNoOfRegistrant - intRegistrantForecast)

                            End If
                        End If
                    Next

                End If


            End If

        End Sub


#Region "Computed Field Calculations"
        ''' <summary>
        ''' Total revenue is always the sum of the six component amounts, so any component change
        ''' must come through here to keep it consistent.
        ''' </summary>
        Private Sub SetForecastTotalRevenueAmount()
            Me.ForecastTotalRevenueAmount = Me.ForecastWalkerMoney + Me.ForecastCorporateOtherAmount + Me.ForecastMatchingGiftAmount + Me.ForecastSneakerSalesAmount + Me.ForecastSponsorshipAmount + Me.ForecastWrapAroundAmount
        End Sub

        ''' <summary>
        ''' Compares the current total revenue and registrant count with their originally loaded
        ''' values. The date is set to the server's current date only when either one differs.
        ''' </summary>
        Private Sub SetLastForecastingDate()
            If (Me.GetOriginalPropertyValue("ForecastTotalRevenueAmount") <> Me.ForecastTotalRevenueAmount) OrElse (Me.GetOriginalPropertyValue("ForecastNoOfRegistrant") <> Me.ForecastNoOfRegistrant) Then
                Me.LastActualCalcDate = App.ServerDateTime.Date
            End If
        End Sub

#End Region


#Region "Helper Function"
        ''' <summary>
        ''' Raises each forecast that is below its actual up to the actual. A forecast that is equal
        ''' or higher is left unchanged.
        ''' </summary>
        Private Function SetForecastValuesToActuals() As Boolean

            If Me.ForecastCorporateOtherAmount < Me.ActualCorporateOtherAmount Then
                ' Going through the property setters also recomputes the total revenue after each
                ' raise.
                Me.ForecastCorporateOtherAmount = Me.ActualCorporateOtherAmount
            End If
            If Me.ForecastMatchingGiftAmount < Me.ActualMatchingGiftAmount Then
                Me.ForecastMatchingGiftAmount = Me.ActualMatchingGiftAmount
            End If
            If Me.ForecastNoOfRegistrant < Me.ActualNoOfRegistrant Then
                Me.ForecastNoOfRegistrant = Me.ActualNoOfRegistrant
            End If
            If Me.ForecastSneakerSalesAmount < Me.ActualSneakerSalesAmount Then
                Me.ForecastSneakerSalesAmount = Me.ActualSneakerSalesAmount
            End If
            If Me.ForecastSponsorshipAmount < Me.ActualSponsorshipAmount Then
                Me.ForecastSponsorshipAmount = Me.ActualSponsorshipAmount
            End If
            If Me.ForecastTotalRevenueAmount < Me.ActualTotalRevenueAmount Then
                Me.ForecastTotalRevenueAmount = Me.ActualTotalRevenueAmount
            End If
            If Me.ForecastWalkerMoney < Me.ActualWalkerMoney Then
                Me.ForecastWalkerMoney = Me.ActualWalkerMoney
            End If
            If Me.ForecastWrapAroundAmount < Me.ActualWrapAroundAmount Then
                Me.ForecastWrapAroundAmount = Me.ActualWrapAroundAmount
            End If

        End Function

        ''' <summary>
        ''' True only when every listed forecast is strictly greater than its actual; a single equal
        ''' value makes it False. Total revenue is not part of this check.
        ''' </summary>
        Private Function IsAllActualLessThanForecast() As Boolean

            Dim IsForecastGreaterThanActuals As Boolean = False
            If Me.ForecastCorporateOtherAmount > Me.ActualCorporateOtherAmount AndAlso _
                          Me.ForecastMatchingGiftAmount > Me.ActualMatchingGiftAmount AndAlso _
                          Me.ForecastNoOfRegistrant > Me.ActualNoOfRegistrant AndAlso _
                          Me.ForecastSneakerSalesAmount > Me.ActualSneakerSalesAmount AndAlso _
                          Me.ForecastSponsorshipAmount > Me.ActualSponsorshipAmount AndAlso _
                          Me.ForecastWalkerMoney > Me.ActualWalkerMoney AndAlso _
                          Me.ForecastWrapAroundAmount > Me.ActualWrapAroundAmount Then
                IsForecastGreaterThanActuals = True

            End If
            Return IsForecastGreaterThanActuals

        End Function

        ''' <summary>
        ''' Writes one named forecast property either on a team's forecast or, when the team link is
        ''' Nothing, on this object.
        ''' </summary>
        Private Sub SetForecastPropertyValue(ByVal strPropertyName As String, ByVal oEventCompanyTeamLink As IFundRaisingEventTeamLink, ByVal decValue As Decimal)
            Dim booReadOnlyvalue As Boolean

            Dim oForecast As IFundRaisingEventForecast = Nothing
            If Not oEventCompanyTeamLink Is Nothing Then
                ' A team link with no forecasts, or with more than one, is skipped, so nothing is
                ' written for it.
                If oEventCompanyTeamLink.EventTeamForecast.Count = 1 Then
                    oForecast = oEventCompanyTeamLink.EventTeamForecast(0)
                End If
            Else
                oForecast = Me
            End If
            If Not oForecast Is Nothing Then
                ' The current read-only state is saved and lifted so the write is not blocked,
                ' then restored afterwards. Fields locked by the rollup setting stay locked.
                booReadOnlyvalue = CType(oForecast, IBusinessObject).[ReadOnly](strPropertyName)
                CType(oForecast, IBusinessObject).[ReadOnly](strPropertyName) = False
                ' The value is set through the property's schema entry, with a flag that allows
                ' the change to come from the team level.
                CType(oForecast, IBusinessObject).SetPropertyValue(CType(CType(CType(oForecast, IBusinessObject).Schema, IPropertyInfoList).Item(strPropertyName), PropertyInfo), decValue, ValuePropogationFlags.AllowPrimaryKeyChangeFromTeamLevel)
                CType(oForecast, IBusinessObject).[ReadOnly](strPropertyName) = booReadOnlyvalue

            End If

        End Sub
        ''' <summary>
        ''' Zeroes every forecast field of the given team's forecast, or of this forecast when
        ''' Nothing is passed.
        ''' </summary>
        Private Sub SetForecastPropertyValuesToZero(ByVal oEventCompanyTeamLink As IFundRaisingEventTeamLink)
            SetForecastPropertyValue("ForecastCorporateOtherAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastMatchingGiftAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastNoOfRegistrant", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastRegistrantAverageAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastSneakerSalesAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastSponsorshipAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastTotalRevenueAmount", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastWalkerMoney", oEventCompanyTeamLink, 0)
            SetForecastPropertyValue("ForecastWrapAroundAmount", oEventCompanyTeamLink, 0)
        End Sub

        ''' <summary>
        ''' Team-level wrapper around the zeroing routine.
        ''' </summary>
        Private Sub SetTeamForecastValuesZero(ByVal oEventCompanyTeamLink As IFundRaisingEventTeamLink)
            SetForecastPropertyValuesToZero(oEventCompanyTeamLink)
        End Sub
        ''' <summary>
        ''' Passing Nothing makes the zeroing routine target this company forecast itself.
        ''' </summary>
        Private Sub SetCompanyForecastValuestoZero()
            SetForecastPropertyValuesToZero(Nothing)
        End Sub

#End Region

#Region " TeamForecastingAllowed"
        ''' <summary>
        ''' Helper function to check, if Team Forecast is allowed or not
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>

        Private Function IsTeamForecastingAllowed() As Boolean

            Dim Result As Boolean = False
            ' With no team id, or a type other than TEAM, nothing is queried, and the function
            ' returns True.
            If Me.FundRaisingEventTeamId <> 0 AndAlso _
                Me.ForecastTypeCodeString.ToUpper() = "TEAM" Then
                'Query to call: Select COMPANY_FORECAST_TEAM_ROLLUP_FLAG from FND_EVENT_FORECAST where FND_EVENT_DETAIL_ID = Me.FundRaisingEventDetailId AndAlso _
                'MASTER_CUSTOMER_ID = Me.SponsorMasterCustomerId AndAlso _
                'SUB_CUSTOMER_ID = Me.SponsorSubCustomerId; 
                Dim resultSupervisor As IQueryResult
                ' Without a team-link parent, the company forecast is found by joining this team's
                ' forecast to its team link, and the link to the company forecast. Otherwise the
                ' parent link supplies the company's customer ids directly.
                If Me.ParentObject Is Nothing OrElse _
                    Not TypeOf Me.ParentObject Is IFundRaisingEventTeamLink Then

                    Dim oSelectSupervisorsRequest As ISelectRequest = New SelectRequest("oSelectRequest")
                    With oSelectSupervisorsRequest
                        .Tables.Add("FND_EVENT_FORECAST", "FEF") 'Team Forecast 
                        .Tables.Add("FND_EVENT_TEAM_LINK", "FETL") 'Company Team Link
                        .Tables.Add("FND_EVENT_FORECAST", "FEF1") 'Company Forecast 
                        ' Team forecast and team link are matched on event detail and team id.
                        .TableJoins.Add(New TableJoin("FND_EVENT_FORECAST_ID", "FND_EVENT_FORECAST", "FEF", "FND_EVENT_TEAM_LINK", "FETL", JoinType.Inner))
                        With .TableJoins("FND_EVENT_FORECAST_ID")
                            .ColumnJoins.Add(New ColumnJoin("FND_EVENT_DETAIL_ID", "FND_EVENT_DETAIL_ID", QueryOperatorType.EqualTo))
                            .ColumnJoins.Add(New ColumnJoin("FND_EVENT_TEAM_ID", "FND_EVENT_TEAM_ID", QueryOperatorType.EqualTo))

                        End With
                        ' The company forecast is matched to the team link on event detail and on
                        ' the link's constituent customer ids.
                        .TableJoins.Add(New TableJoin("FND_EVENT_TEAM_LINK_ID", "FND_EVENT_TEAM_LINK", "FETL", "FND_EVENT_FORECAST", "FEF1", JoinType.Inner))
                        With .TableJoins("FND_EVENT_TEAM_LINK_ID")
                            .ColumnJoins.Add(New ColumnJoin("FND_EVENT_DETAIL_ID", "FND_EVENT_DETAIL_ID", QueryOperatorType.EqualTo))
                            .ColumnJoins.Add(New ColumnJoin("CONSTITUENT_MAST_CUST_ID", "MASTER_CUSTOMER_ID", QueryOperatorType.EqualTo))
                            .ColumnJoins.Add(New ColumnJoin("CONSTITUENT_SUB_CUST_ID", "SUB_CUSTOMER_ID", QueryOperatorType.EqualTo))
                        End With

                        ' Only the company forecast's rollup flag is read back.
                        .Tables("FND_EVENT_FORECAST", "FEF1").ResultColumns.Add("COMPANY_FORECAST_TEAM_ROLLUP_FLAG", "COMPANY_FORECAST_TEAM_ROLLUP_FLAG")
                        ' The team link is filtered to this forecast's event detail and team id.
                        .Parameters.Add(New ParameterItem("FETL", "FND_EVENT_DETAIL_ID", "FND_EVENT_DETAIL_ID", Me.FundRaisingEventDetailId))
                        .Parameters.Add(New ParameterItem("FETL", "FND_EVENT_TEAM_ID", "FND_EVENT_TEAM_ID", Me.FundRaisingEventTeamId))
                    End With
                    resultSupervisor = App.Execute(oSelectSupervisorsRequest)
                Else
                    Dim oSelectSupervisorsRequest As ISelectRequest = New SelectRequest("oSelectRequest")
                    With oSelectSupervisorsRequest
                        .Tables.Add("FND_EVENT_FORECAST", "FEF")
                        .Tables("FND_EVENT_FORECAST", "FEF").ResultColumns.Add("COMPANY_FORECAST_TEAM_ROLLUP_FLAG", "COMPANY_FORECAST_TEAM_ROLLUP_FLAG")
                        .Parameters.Add(New ParameterItem("FEF", "FND_EVENT_DETAIL_ID", "FND_EVENT_DETAIL_ID", Me.FundRaisingEventDetailId))
                        ' The parent link's constituent ids identify the company forecast row for
                        ' this event detail.
                        .Parameters.Add(New ParameterItem("FEF", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", CType(Me.ParentObject, IFundRaisingEventTeamLink).ConstituentMasterCustomerId))
                        .Parameters.Add(New ParameterItem("FEF", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", CType(Me.ParentObject, IFundRaisingEventTeamLink).ConstituentSubCustomerId))
                    End With
                    resultSupervisor = App.Execute(oSelectSupervisorsRequest)
                End If

                ' If the query fails, Result stays False, so the function returns True.
                If resultSupervisor.Success Then
                    ' Only the first row's first column is read; a value of Y, compared without
                    ' regard to case, means the company rolls its forecast up to the teams.
                    If resultSupervisor.DataSet.Tables(0).Rows.Count > 0 AndAlso _
                     Not resultSupervisor.DataSet.Tables(0).Rows(0)(0) Is Nothing AndAlso _
                     Utilities.StringsEqual(resultSupervisor.DataSet.Tables(0).Rows(0)(0).ToString().ToUpper(), "Y") Then

                        Result = True

                    Else

                        Result = False


                    End If
                End If
            End If
            ' Inverted, so the function returns False exactly when the company rollup flag is Y.
            Return Not Result
        End Function

        ''' <summary>
        ''' Reports whether the company-level rollup applies to this forecast.
        ''' </summary>
        Public Overrides Function GetForecastByCompanyFlag() As Boolean

            If Me.ForecastTypeCodeString.ToUpper() = "TEAM" Then
                ' A team forecast loaded under its company forecast reads the flag from that
                ' object in memory.
                If Not Me.ParentObject Is Nothing AndAlso _
                    Not Me.ParentObject.ParentObject Is Nothing AndAlso _
                    TypeOf Me.ParentObject.ParentObject Is IFundRaisingEventForecast Then

                    Return CType(Me.ParentObject.ParentObject, IFundRaisingEventForecast).CompanyForecastTeamRollupFlag
                Else

                    ' Otherwise the flag is read from the database through
                    ' IsTeamForecastingAllowed and inverted back.
                    Return Not Me.IsTeamForecastingAllowed()

                End If
            ElseIf Me.ForecastTypeCodeString.ToUpper() = "COMPANY" Then

                ' A company forecast answers with its own flag; any other type code falls through
                ' and returns False.
                Return Me.CompanyForecastTeamRollupFlag

            End If
        End Function

#End Region

        ''' <summary>
        ''' Sets the read-only state of all of this object's forecast fields together.
        ''' </summary>
        Private Sub SetPropertiesEnableDisable(ByVal IsReadOnly As Boolean)
            Me.[ReadOnly]("ForecastCorporateOtherAmount") = IsReadOnly

            Me.[ReadOnly]("ForecastMatchingGiftAmount") = IsReadOnly

            Me.[ReadOnly]("ForecastNoOfRegistrant") = IsReadOnly
            Me.[ReadOnly]("ForecastRegistrantAmount") = IsReadOnly

            Me.[ReadOnly]("ForecastRegistrantAverageAmount") = IsReadOnly

            Me.[ReadOnly]("ForecastSneakerSalesAmount") = IsReadOnly

            Me.[ReadOnly]("ForecastSponsorshipAmount") = IsReadOnly
            Me.[ReadOnly]("ForecastTotalRevenueAmount") = IsReadOnly
            Me.[ReadOnly]("ForecastWalkerMoney") = IsReadOnly

            Me.[ReadOnly]("ForecastWrapAroundAmount") = IsReadOnly
        End Sub

        ''' <summary>
        ''' Applies one read-only state to the forecast of every company team link, skipping Nothing
        ''' entries.
        ''' </summary>
        Private Sub SetTeamPropertiesEnableDisable(ByVal IsReadOnly As Boolean)
            For Each oEventCompanyTeamLink As IFundRaisingEventTeamLink In Me.FundEventCompanyTeams
                If Not oEventCompanyTeamLink Is Nothing Then
                    SetTeamPropertiesEnableDisable(IsReadOnly, oEventCompanyTeamLink)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Only the team link's first forecast is locked or unlocked; its own setters are not
        ''' involved.
        ''' </summary>
        Private Sub SetTeamPropertiesEnableDisable(ByVal IsReadOnly As Boolean, ByVal oFndTeamLink As IFundRaisingEventTeamLink)

            If Not oFndTeamLink.EventTeamForecast(0) Is Nothing Then
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastCorporateOtherAmount") = IsReadOnly
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastMatchingGiftAmount") = IsReadOnly

                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastNoOfRegistrant") = IsReadOnly
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastRegistrantAmount") = IsReadOnly

                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastRegistrantAverageAmount") = IsReadOnly
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastSneakerSalesAmount") = IsReadOnly
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastSponsorshipAmount") = IsReadOnly

                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastTotalRevenueAmount") = IsReadOnly
                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastWalkerMoney") = IsReadOnly

                CType(oFndTeamLink.EventTeamForecast(0), IBusinessObject).[ReadOnly]("ForecastWrapAroundAmount") = IsReadOnly
            End If
        End Sub

#End Region

    End Class

End Namespace
