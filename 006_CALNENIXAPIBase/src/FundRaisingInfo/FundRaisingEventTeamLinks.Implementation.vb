Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
  ''' <summary>
  ''' Represents event team level information for a fundraising event.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class FundRaisingEventTeamLinks
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventTeamLinks

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#Region "Fundraising BR methods"
    ''' <summary>
    ''' 1.Validate the pass string
    ''' 2. For all the team ids loop through the team collections and copy the team to Team link table 
    ''' </summary>
    ''' <param name="pstrTeamIDs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AssignTeamToEvent(ByVal pstrTeamIDs As String) As Boolean
      Dim oFundRaisingEventTeams As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeams
      Dim oNewTeamLink As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
      Dim oTeamForecast As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast
      Dim oFundRaisingEventTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
      Dim strTeams() As String
      Dim strTeam As String
      Dim lngTeamId As Long
      Dim blnTeamLinkExists As Boolean
      Dim blnIsTeamExistsInPreviousWalk As Boolean
      ' A null or empty id list does nothing. Ids are comma separated and empty entries such as a
      ' trailing comma are skipped.
      If Not String.IsNullOrEmpty(pstrTeamIDs) Then
        strTeams = pstrTeamIDs.Split(","c)
        oFundRaisingEventTeams = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeams")
        oNewTeamLink = Nothing
        oTeamForecast = Nothing
        oFundRaisingEventTeam = Nothing
        'For each team that is assigned to event
        oFundRaisingEventTeams = Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeams")
        For Each strTeam In strTeams
          If Not String.IsNullOrEmpty(strTeam) Then

            ' A non-numeric entry makes CLng throw.
            lngTeamId = CLng(strTeam)
            'Team is not lazy loaded here
            'We need child and extended collections as we are passing that data to Link table
            oFundRaisingEventTeams.Filter.Reset()

            ' The filter is reset on every pass so that each Fill loads only the current team.
            oFundRaisingEventTeams.Filter.Add("FundRaisingEventTeamId", lngTeamId)
            oFundRaisingEventTeams.Fill(True, True, False)

            'Copy the team information to Linking table  
            If oFundRaisingEventTeams.Count = 1 Then

              ' A link is created only when exactly one team matches the id; unknown ids are
              ' skipped without error.
              oFundRaisingEventTeam = oFundRaisingEventTeams.Item(0)
              oNewTeamLink = AddNew()
              oNewTeamLink.FundRaisingEventTeamId = lngTeamId
              oNewTeamLink.TeamName = oFundRaisingEventTeam.TeamName
              oNewTeamLink.TeamMessage = oFundRaisingEventTeam.Comments
              oNewTeamLink.ConstituentMasterCustomerId = oFundRaisingEventTeam.ConstituentMasterCustomerId
              oNewTeamLink.ConstituentSubCustomerId = oFundRaisingEventTeam.ConstituentSubCustomerId
              oNewTeamLink.LinkedConstituentName = oFundRaisingEventTeam.LinkedConstituentName
              blnTeamLinkExists = IsTeamLinkExists(lngTeamId)
              blnIsTeamExistsInPreviousWalk = IsTeamExistsInPreviousWalk(lngTeamId, oNewTeamLink.EventDetailInfo.PreviousWalkId)

              ' No link row for the team in any event gives NEW. A link in the walk named by
              ' PreviousWalkId gives RETURNING. Any other earlier link gives LAPSED_RETURNING.
              If Not blnTeamLinkExists Then
                'Set Linked Team status to new, If Team is not previously linked with any walk
                oNewTeamLink.LinkedTeamStatusCode = oNewTeamLink.LinkedTeamStatusCode.List.Item("NEW").ToCodeObject
              Else
                If blnIsTeamExistsInPreviousWalk Then
                  'Set Linked Team status to Returning, If Team has link with previous walk
                  oNewTeamLink.LinkedTeamStatusCode = oNewTeamLink.LinkedTeamStatusCode.List.Item("RETURNING").ToCodeObject
                ElseIf Not blnIsTeamExistsInPreviousWalk Then
                  'Set Linked Team status to Lapsed Returning, If Team is linked with walk more than previous walk
                  oNewTeamLink.LinkedTeamStatusCode = oNewTeamLink.LinkedTeamStatusCode.List.Item("LAPSED_RETURNING").ToCodeObject
                Else
                  'Set Linked Team status to Lapsed
                  oNewTeamLink.LinkedTeamStatusCode = oNewTeamLink.LinkedTeamStatusCode.List.Item("LAPSED").ToCodeObject
                End If
              End If
              'If Company Exists in forecast then Insert record in Linked Event Team Forecasting table and match the Master_CUSTOMER+SUB_CUSTOMER with LINKED_CONSTITUENT_ID in FND_EVENT_TEAM table
              InsertCompanyForecastingRecord(oFundRaisingEventTeam, oNewTeamLink)
              ' Every new link gets one TEAM forecast for its event detail, added after any
              ' COMPANY forecast.
              oTeamForecast = oNewTeamLink.EventTeamForecast.AddNew()
              oTeamForecast.ForecastTypeCode = oTeamForecast.ForecastTypeCode.List.Item("TEAM").ToCodeObject()
              'Create New Team Forecast record for the Link
              oTeamForecast.FundRaisingEventDetailId = oNewTeamLink.FundRaisingEventDetailId
            End If
          End If
        Next strTeam
      End If
      Return Not oNewTeamLink Is Nothing
    End Function

    ''' <summary>
    ''' This matches a link row for the team in any event, not only the current one.
    ''' </summary>
    Private Function IsTeamLinkExists(ByVal TeamId As Long) As Boolean
      'Need the exact same number of parameter as as existing record
      Return FundRaisingCommon.IsRecordExist(String.Empty, String.Empty, "FND_EVENT_TEAM_LINK", "FND_EVENT_TEAM_ID", TeamId, False)

    End Function

    ''' <summary>
    ''' Determines whether or not the passed team specified exists in the specified previous walk.
    ''' </summary>
    ''' <param name="plngTeamId">The FundRaisingEventTeamId value used in the determination.</param>
    ''' <returns><c>true</c> if a team already exists for the specified walk.</returns>
    ''' <remarks></remarks>
    Private Function IsTeamExistsInPreviousWalk(ByVal plngTeamId As Long, ByVal plngPreviousWalkID As Long) As Boolean
      Const CRITERIA_FIELD_NAME_EVENT_DETAIL_ID As String = "FND_EVENT_DETAIL_ID"
      Const CRITERIA_FIELD_NAME_TEAM_ID As String = "FND_EVENT_TEAM_ID"

      Dim oComparisonItems As New Hashtable

      ' Both the previous walk's event detail and the team must match.
      oComparisonItems.Add(CRITERIA_FIELD_NAME_EVENT_DETAIL_ID, plngPreviousWalkID)
      oComparisonItems.Add(CRITERIA_FIELD_NAME_TEAM_ID, plngTeamId)

      Return FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", oComparisonItems, Nothing)
    End Function

    ''' <summary>
    ''' If Company Exists in forecast then Insert record in Linked Event Team Forecasting table and match the Master_CUSTOMER+SUB_CUSTOMER with LINKED_CONSTITUENT_ID in FND_EVENT_TEAM table
    ''' </summary>
    ''' <param name="oTeam">The IFundRaisingEventTeam referring to the record being accessed.</param>
    ''' <param name="poTeamLink">The IFundRaisingEventTeamLink object that represents the record being accessed.</param>
    ''' <remarks></remarks>
    Private Sub InsertCompanyForecastingRecord(ByVal oTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam, ByVal poTeamLink As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
      Const CRITERIA_FIELD_NAME_MASTER_CUSTOMER_ID As String = "MasterCustomerID"
      Const CRITERIA_FIELD_NAME_SUB_CUSTOMER_ID As String = "SubCustomerID"
      Const CRITERIA_FIELD_NAME_FUNDRAISE_EVENT_DETAIL_ID As String = "FundRaisingEventDetailID"

      Dim oForecast As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast = Nothing
      Dim oComparisonItems As New Collections.Specialized.ListDictionary

      ' A COMPANY forecast is added only when the team has a linked constituent.
      If Not oTeam.LinkedConstituentInfo Is Nothing Then
        With oComparisonItems
          .Add(CRITERIA_FIELD_NAME_MASTER_CUSTOMER_ID, oTeam.ConstituentMasterCustomerId)
          .Add(CRITERIA_FIELD_NAME_SUB_CUSTOMER_ID, oTeam.ConstituentSubCustomerId)
          .Add(CRITERIA_FIELD_NAME_FUNDRAISE_EVENT_DETAIL_ID, poTeamLink.FundRaisingEventDetailId)
        End With

        'Check if forecast is already assigned
        If poTeamLink.EventTeamForecast.FindObject(oComparisonItems) Is Nothing Then
          oForecast = poTeamLink.EventTeamForecast.AddNew()
          oForecast.MasterCustomerId = oTeam.ConstituentMasterCustomerId
          oForecast.SubCustomerId = oTeam.ConstituentSubCustomerId
          oForecast.FundRaisingEventDetailId = poTeamLink.FundRaisingEventDetailId
          ' A company forecast belongs to the customer and not to a team, so the team id is null.
          oForecast.SetNull("FundRaisingEventTeamID")
          oForecast.ForecastTypeCode = oForecast.ForecastTypeCode.List.Item("COMPANY").ToCodeObject()
        End If
      End If
    End Sub

#End Region


  End Class

End Namespace
