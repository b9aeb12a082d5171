' Answers questions about event–team link view rows and copies selected teams from one event
' detail (walk) to another. IsMoneyRaised and IsTeamAlreadyImported both look up a single view row
' in this list by an EventId/TeamId key pair. AddSelectedTeamtoWalk loads the source and target
' team link collections and the target's COMPANY forecasts. For each requested team it builds a
' new target link, its status code, an optional constituent forecast pair and a TEAM forecast,
' then saves the target links and resets this list. The two private helpers query link records
' directly and only serve the status-code choice.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.ThirdPartyInterfaces
Imports System.Collections.Specialized
Imports Milerel.DataServices.Common.Enums

Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingEventTeamLinkViewList
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventTeamLinkViewList

        ''' <summary>
        ''' Handles the case where the view objects need to be deserialized
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ' Specifies the objects that should be loaded for organization unit obtained by user.[Do not remove this Sub]
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The result is True only when the view row exists, has exactly one team forecast, and
        ''' that forecast's ActualTotalRevenueAmount is above zero. Every other path reaches End
        ''' Function and returns the Boolean default False. For example, a single forecast with 0
        ''' actual revenue gives False, and so do two forecasts of any amount.
        ''' </summary>
        Public Overrides Function IsMoneyRaised(ByVal lngEventID As Long, ByVal lngTeamID As Long) As Boolean
            Dim objFundRaisingEventTeamLinkView As IFundRaisingEventTeamLinkView = Nothing
            Dim dict As New ListDictionary
            With dict
                .Add("EventId", lngEventID)
                .Add("TeamId", lngTeamID)
            End With

            objFundRaisingEventTeamLinkView = Me.FindObject(dict)
            If objFundRaisingEventTeamLinkView IsNot Nothing Then

                If objFundRaisingEventTeamLinkView.EventTeamForecast.Count = 1 Then
                    If objFundRaisingEventTeamLinkView.EventTeamForecast(0).ActualTotalRevenueAmount > 0 Then
                        Return True
                    End If
                End If
            End If
        End Function


        ''' <summary>
        ''' The result is True when this list's FindObject finds a row for the target event id and
        ''' team id. Otherwise the function ends without a Return and yields False, so the answer
        ''' depends only on the rows this list holds.
        ''' </summary>
        Public Overrides Function IsTeamAlreadyImported(ByVal lngCopytoEventID As Long, ByVal lngTeamID As Long) As Boolean
            Dim objFundRaisingEventTeamLinkView As IFundRaisingEventTeamLinkView = Nothing
            Dim dict As New ListDictionary
            dict.Add("EventId", lngCopytoEventID)
            dict.Add("TeamId", lngTeamID)
            objFundRaisingEventTeamLinkView = Me.FindObject(dict)

            If objFundRaisingEventTeamLinkView IsNot Nothing Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns True only when the target link collection saves. If the save fails, or the loop
        ''' throws first, no True is returned.
        ''' </summary>
        Public Overrides Function AddSelectedTeamtoWalk(ByVal lngCopyFromEventDetailID As Long, ByVal lngCopytoEventDetailID As Long, ByVal strTeamIds As String) As Boolean
            Dim objFundRaisingEventTeamLinks, objFundRaisingEventTeamLinksCopyTo As IFundRaisingEventTeamLinks
            Dim objFundRaisingEventTeamLink, objFundRaisingEventTeamLinkCopyTo As IFundRaisingEventTeamLink
            Dim objFundRaisingEventTeamLinkView As IFundRaisingEventTeamLinkView
            Dim dict As New ListDictionary
            ' The same collection type is fetched twice so that one instance holds source links
            ' and the other holds target links, each filled with its own FundRaisingEventDetailId
            ' filter below.
            objFundRaisingEventTeamLinks = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeamLinks")
            objFundRaisingEventTeamLink = Nothing

            objFundRaisingEventTeamLinksCopyTo = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeamLinks")
            objFundRaisingEventTeamLinkCopyTo = Nothing
            objFundRaisingEventTeamLinkView = Nothing

            Dim objLinkedForecast As IFundRaisingEventForecast = Nothing
            Dim objNewLinkedForecast As IFundRaisingEventForecast = Nothing

            Dim objFundRaisingEventForecasts As IFundRaisingEventForecasts = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventForecasts")
            objFundRaisingEventTeamLinks.Filter.Add("FundRaisingEventDetailId", lngCopyFromEventDetailID)
            objFundRaisingEventTeamLinks.Fill()

            objFundRaisingEventTeamLinksCopyTo.Filter.Add("FundRaisingEventDetailId", lngCopytoEventDetailID)
            objFundRaisingEventTeamLinksCopyTo.Fill()
            Dim teampid As Long
            Dim strTeamIdArray() As String
            Dim strTeamId As String
            Dim blnTeamLinked, blnTeamExists As Boolean

            ' The target's existing COMPANY forecasts are loaded so that the constituent check
            ' inside the loop can avoid adding a second forecast for the same customer.
            objFundRaisingEventForecasts.Filter.Add("FundRaisingEventDetailID", lngCopytoEventDetailID)
            objFundRaisingEventForecasts.Filter.Add("ForecastTypeCode", "COMPANY")
            objFundRaisingEventForecasts.Fill()

            ' The ids arrive as one comma-separated string. For "5,,7," the parts are "5", "", "7"
            ' and "", and the empty parts are skipped. A non-numeric part makes CLng throw, which
            ' leaves the method before anything is saved.
            strTeamIdArray = strTeamIds.Split(","c)

            For Each strTeamId In strTeamIdArray
                If Not String.IsNullOrEmpty(strTeamId) Then
                    teampid = CLng(strTeamId)
                    ' This key uses the source detail id, so the view row found here supplies the
                    ' forecast amounts copied into the new TEAM forecast. The dictionary is
                    ' cleared right after the lookup because ListDictionary.Add throws on a
                    ' duplicate key, and the next team reuses the same instance.
                    dict.Add("EventId", lngCopyFromEventDetailID)
                    dict.Add("TeamId", teampid)
                    objFundRaisingEventTeamLink = CType(objFundRaisingEventTeamLinks.FindObject("FundRaisingEventTeamId", teampid), IFundRaisingEventTeamLink)
                    objFundRaisingEventTeamLinkCopyTo = CType(objFundRaisingEventTeamLinksCopyTo.FindObject("FundRaisingEventTeamId", teampid), IFundRaisingEventTeamLink)
                    objFundRaisingEventTeamLinkView = Me.FindObject(dict)
                    dict.Clear()

                    ' A team is copied only if it is linked in the source and not yet linked in
                    ' the target. A team missing from the source, or already in the target, is
                    ' passed over with no message.
                    If objFundRaisingEventTeamLink IsNot Nothing AndAlso objFundRaisingEventTeamLinkCopyTo Is Nothing Then
                        objFundRaisingEventTeamLinkCopyTo = objFundRaisingEventTeamLinksCopyTo.AddNew()
                        objFundRaisingEventTeamLinkCopyTo.FundRaisingEventDetailId = CLng(lngCopytoEventDetailID)
                        objFundRaisingEventTeamLinkCopyTo.FundRaisingEventTeamId = teampid
                        objFundRaisingEventTeamLinkCopyTo.TeamName = objFundRaisingEventTeamLink.TeamName
                        objFundRaisingEventTeamLinkCopyTo.TeamMessage = objFundRaisingEventTeamLink.TeamMessage
                        objFundRaisingEventTeamLinkCopyTo.TeamGoalAmount = objFundRaisingEventTeamLink.TeamGoalAmount
                        objFundRaisingEventTeamLinkCopyTo.ConstituentMasterCustomerId = objFundRaisingEventTeamLink.ConstituentMasterCustomerId
                        objFundRaisingEventTeamLinkCopyTo.ConstituentSubCustomerId = objFundRaisingEventTeamLink.ConstituentSubCustomerId
                        objFundRaisingEventTeamLinkCopyTo.LinkedConstituentName = objFundRaisingEventTeamLink.LinkedConstituentName
                        ' The status code comes from two checks. A team with no link record at all
                        ' is NEW. A linked team that is in the previous walk is RETURNING. A
                        ' linked team that is not in the previous walk is LAPSED_RETURNING.
                        blnTeamLinked = IsTeamLinkExists(teampid)
                        blnTeamExists = IsTeamExistsInPreviousWalk(teampid, objFundRaisingEventTeamLinkCopyTo.EventDetailInfo.PreviousWalkId)

                        'By default "New".
                        If blnTeamLinked = False Then
                            objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode = objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode.List.Item("NEW").ToCodeObject()
                        ElseIf blnTeamExists = True Then
                            objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode = objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode.List.Item("RETURNING").ToCodeObject()
                        ElseIf blnTeamExists = False Then
                            objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode = objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode.List.Item("LAPSED_RETURNING").ToCodeObject()
                        Else
                            objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode = objFundRaisingEventTeamLinkCopyTo.LinkedTeamStatusCode.List.Item("LAPSED").ToCodeObject()
                        End If

                        ' A constituent forecast is carried over only when the source link has
                        ' exactly one. Its customer ids are checked against the target's COMPANY
                        ' forecasts. If no match is found, two entries are added: one under the
                        ' new link, holding the rollup flag and the imported source detail id, and
                        ' one in the event-level forecast collection, holding the customer ids.
                        If objFundRaisingEventTeamLink.LinkedConstituentForecasts IsNot Nothing Then
                            If objFundRaisingEventTeamLink.LinkedConstituentForecasts.Count = 1 Then
                                objLinkedForecast = objFundRaisingEventTeamLink.LinkedConstituentForecasts(0)

                                With dict
                                    .Add("MasterCustomerId", objFundRaisingEventTeamLinkCopyTo.ConstituentMasterCustomerId)
                                    .Add("SubCustomerId", objFundRaisingEventTeamLinkCopyTo.ConstituentSubCustomerId)
                                End With
                                'Check if Event Forecast already exists in current Committed Event.
                                If objFundRaisingEventForecasts IsNot Nothing AndAlso objFundRaisingEventForecasts.FindObject(dict) Is Nothing Then
                                    objNewLinkedForecast = objFundRaisingEventTeamLinkCopyTo.LinkedConstituentForecasts.AddNew()
                                    objNewLinkedForecast.FundRaisingEventDetailId = lngCopytoEventDetailID
                                    objNewLinkedForecast.ImportedWalkEventDetailId = lngCopyFromEventDetailID
                                    objNewLinkedForecast.CompanyForecastTeamRollupFlag = objLinkedForecast.CompanyForecastTeamRollupFlag
                                    objNewLinkedForecast.ForecastTypeCode = objNewLinkedForecast.ForecastTypeCode.List.Item("COMPANY").ToCodeObject()

                                    'Add new constituent forecast entry in the existing event forecast collection.
                                    objNewLinkedForecast = objFundRaisingEventForecasts.AddNew()
                                    objNewLinkedForecast.FundRaisingEventDetailId = lngCopytoEventDetailID
                                    objNewLinkedForecast.ForecastTypeCode = objNewLinkedForecast.ForecastTypeCode.List.Item("COMPANY").ToCodeObject()
                                    objNewLinkedForecast.MasterCustomerId = objFundRaisingEventTeamLinkCopyTo.ConstituentMasterCustomerId
                                    objNewLinkedForecast.SubCustomerId = objFundRaisingEventTeamLinkCopyTo.ConstituentSubCustomerId
                                End If
                            End If
                        End If

                        ' The constituent keys are removed so that the next team's lookup starts
                        ' from an empty dictionary.
                        dict.Clear()
                        ' Each copied team always gets a TEAM forecast on the target detail. Its
                        ' forecast amounts come from the source view row, and the registrant count
                        ' is converted with CInt.
                        objNewLinkedForecast = objFundRaisingEventTeamLinkCopyTo.EventTeamForecast.AddNew()
                        objNewLinkedForecast.FundRaisingEventDetailId = lngCopytoEventDetailID
                        objNewLinkedForecast.ForecastTypeCode = objNewLinkedForecast.ForecastTypeCode.List.Item("TEAM").ToCodeObject()

                        objNewLinkedForecast.ForecastCorporateOtherAmount = objFundRaisingEventTeamLinkView.ForecastCorporateOtherAmount
                        objNewLinkedForecast.ForecastMatchingGiftAmount = objFundRaisingEventTeamLinkView.ForecastMatchingGiftAmount
                        objNewLinkedForecast.ForecastNoOfRegistrant = CInt(objFundRaisingEventTeamLinkView.ForecastNoOfRegistrant)
                        objNewLinkedForecast.ForecastSponsorshipAmount = objFundRaisingEventTeamLinkView.ForecastSponsorshipAmount
                        objNewLinkedForecast.ForecastSneakerSalesAmount = objFundRaisingEventTeamLinkView.ForecastSneakerSalesAmount
                        objNewLinkedForecast.ForecastTotalRevenueAmount = objFundRaisingEventTeamLinkView.ForecastTotalRevenueAmount
                        objNewLinkedForecast.ForecastWalkerMoney = objFundRaisingEventTeamLinkView.ForecastWalkerMoney
                        objNewLinkedForecast.ImportedWalkEventDetailId = lngCopyFromEventDetailID
                    End If
                End If
            Next

            ' Only the target link collection is saved here. When it succeeds, this list is reset
            ' through ResetCollection(Nothing) before True is returned.
            If objFundRaisingEventTeamLinksCopyTo.Save() Then
                MyBase.ResetCollection(Nothing)
                objFundRaisingEventForecasts = Nothing

                Return True
            End If

        End Function

        ''' <summary>
        ''' True when any FND_EVENT_TEAM_LINK record carries this team id, whatever its event
        ''' detail.
        ''' </summary>
        Private Function IsTeamLinkExists(ByVal lngTeamID As Long) As Boolean
            Return FundRaisingCommon.IsRecordExist(String.Empty, String.Empty, "FND_EVENT_TEAM_LINK", "FND_EVENT_TEAM_ID", lngTeamID, False)
        End Function

        ''' <summary>
        ''' True when a FND_EVENT_TEAM_LINK record matches both the given previous walk detail id
        ''' and the team id.
        ''' </summary>
        Private Function IsTeamExistsInPreviousWalk(ByVal lngTeamId As Long, ByVal lngPreviousWalkID As Long) As Boolean
            Dim ht As New Hashtable()
            ht.Add("FND_EVENT_DETAIL_ID", lngPreviousWalkID)
            ht.Add("FND_EVENT_TEAM_ID", lngTeamId)
            Return FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", ht, Nothing)
        End Function


    End Class

End Namespace
