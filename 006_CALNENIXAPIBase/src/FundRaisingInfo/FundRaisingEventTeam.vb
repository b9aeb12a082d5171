Imports System.Collections
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.Common
Imports System.Collections.Specialized

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingEventTeam
    Inherits Generated.FundRaisingInfo.FundRaisingEventTeam

#Region " RunTime Properties "
    ''' <summary>
    ''' A new status stamps TeamStatusDate with the server's current date. Setting the status back
    ''' to the loaded code restores the loaded date, so a round trip leaves the date as it was. The
    ''' value must not be Nothing.
    ''' </summary>
    Public Overrides Property TeamStatusCode As ICode
        Get
            Return MyBase.TeamStatusCode
        End Get
        Set(value As ICode)
            MyBase.TeamStatusCode = value
            'bug 18842
            If (Not Object.Equals(value.Code, MyBase.GetOriginalPropertyValue("TeamStatusCode"))) Then
                MyBase.TeamStatusDate = App.ServerDateTime.Date
            Else
                MyBase.TeamStatusDate = CDate(MyBase.GetOriginalPropertyValue("TeamStatusDate"))
            End If
        End Set
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Adds a link from this team to the given event and does nothing for id 0. The link copies the
    ''' team name, Comments as the message, and the constituent. A TEAM forecast with the event's
    ''' master id is always added to the new link. The function has no Return, so it gives False.
    ''' </summary>
    Public Overrides Function AddEventToTeam(ByVal strEventID As Long) As Boolean
        If Not strEventID = 0 Then

            Dim objTeamLink As IFundRaisingEventTeamLink = Nothing
            Dim boolTeamLinkExists As Boolean
            Dim boolTeamExistsInPreviousWalk As Boolean
            Dim oForecast As IFundRaisingEventForecast = Nothing
            Dim objProperties As New ListDictionary
            objTeamLink = Me.EventTeamLinks.AddNew()
            objTeamLink.FundRaisingEventDetailId = strEventID
            objTeamLink.TeamName = Me.TeamName
            objTeamLink.TeamMessage = Me.Comments
            objTeamLink.ConstituentMasterCustomerId = Me.ConstituentMasterCustomerId
            objTeamLink.ConstituentSubCustomerId = Me.ConstituentSubCustomerId
            objTeamLink.LinkedConstituentName = Me.LinkedConstituentName
            ' Both checks use the team id of the new link and look only at stored link records.
            boolTeamLinkExists = IsTeamLinkExists(objTeamLink.FundRaisingEventTeamId)

            boolTeamExistsInPreviousWalk = IsTeamExistsInPreviousWalk(objTeamLink.FundRaisingEventTeamId, objTeamLink.EventDetailInfo.PreviousWalkId)

            'FSP-2377
            If boolTeamLinkExists = False Then

                ' Never linked before gives NEW. Linked to this event's previous walk gives
                ' RETURNING. Linked before but not to the previous walk gives LAPSED_RETURNING.
                objTeamLink.LinkedTeamStatusCode = objTeamLink.LinkedTeamStatusCode.List("NEW").ToCodeObject()

            ElseIf boolTeamExistsInPreviousWalk = True Then

                objTeamLink.LinkedTeamStatusCode = objTeamLink.LinkedTeamStatusCode.List("RETURNING").ToCodeObject()

            ElseIf boolTeamExistsInPreviousWalk = False Then

                objTeamLink.LinkedTeamStatusCode = objTeamLink.LinkedTeamStatusCode.List("LAPSED_RETURNING").ToCodeObject()

            Else

                objTeamLink.LinkedTeamStatusCode = objTeamLink.LinkedTeamStatusCode.List("LAPSED").ToCodeObject()

            End If

            ' A company forecast is handled only when a linked constituent exists. The forecasts
            ' are refreshed and searched by constituent pair and event, and a new one is added
            ' only when none matches.
            If Not Me.LinkedConstituentInfo Is Nothing Then
                'Get/Create Constituent's Corpporate Event Forecast
                With objProperties
                    .Add("MasterCustomerId", Me.ConstituentMasterCustomerId)
                    .Add("SubCustomerID", Me.ConstituentSubCustomerId)
                    .Add("FundRaisingEventDetailId", strEventID)
                End With
                'Bug 33045/33121 : Fundraising -
                objTeamLink.LinkedConstituentForecasts.Refresh(True)
                oForecast = CType(objTeamLink.LinkedConstituentForecasts.FindObject(objProperties), IFundRaisingEventForecast)
                If oForecast Is Nothing Then
                    ' A new company forecast does not roll up to the team, is of type COMPANY, and
                    ' carries the event's master id.
                    oForecast = objTeamLink.LinkedConstituentForecasts.AddNew()
                    oForecast.CompanyForecastTeamRollupFlag = False
                    'Issue 15998,20697, 18720 - 5/09/2013-Issue Observed : Fundraising Lead Fulfillment - 
                    'Team lead pendup forecast& company forecast & team forecast amount does not update array dashbaord
                    oForecast.ForecastTypeCode = oForecast.ForecastTypeCode.List("COMPANY").ToCodeObject()
                    'Bug 34920 - Fundraising - Hub Error Message - When Adding a team link to an existing event.
                    oForecast.FundRaisingEventMasterId = objTeamLink.EventDetailInfo.FundRaisingEventMasterId
                End If
            End If

            'Create Constituent's Event Forecast
            oForecast = objTeamLink.EventTeamForecast.AddNew
            'Issue 15998,20697, 18720 - 5/09/2013-Issue Observed : Fundraising Lead Fulfillment - 
            'Team lead pendup forecast& company forecast & team forecast amount does not update array dashbaord
            oForecast.ForecastTypeCode = oForecast.ForecastTypeCode.List("TEAM").ToCodeObject()
            'Bug 34920 - Fundraising - Hub Error Message - When Adding a team link to an existing event.
            oForecast.FundRaisingEventMasterId = objTeamLink.EventDetailInfo.FundRaisingEventMasterId
        End If
    End Function

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' Raised when HasDuplicateTeamInChapter finds the same team name in the same chapter.
        DuplicateTeamWithinChapterIssue.Assert(HasDuplicateTeamInChapter(), Me)
    End Sub
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' First check: more than one item in the team collection with the same chapter pair and name.
    ''' The count includes this team, so the limit is 1. Example: three teams, two named "Blue" in
    ''' one chapter, gives a FindAll length of 2, which is a duplicate.
    ''' </summary>
    Private Function HasDuplicateTeamInChapter() As Boolean
        If Me.Container IsNot Nothing AndAlso TypeOf Me.Container Is IFundRaisingEventTeams AndAlso Me.Container.Count > 1 Then
            Dim teamProperties As New ListDictionary

            ' With no chapter set, the name alone is matched across all chapters.
            If Not String.IsNullOrEmpty(Me.ChapterMasterCustomerId) Then
                teamProperties.Add("ChapterMasterCustomerId", ChapterMasterCustomerId)
                teamProperties.Add("ChapterSubCustomerId", ChapterSubCustomerId)
            End If
            teamProperties.Add("TeamName", TeamName)

            If Me.Container.FindAll(teamProperties).Length > 1 Then
                Return True
            End If
        End If

        'Bug 21687: TeamNames with similar chapters are considered as duplicates when enter source remove checkbox is enabled.
        ' check Team name exists in FND_EVENT_TEAM table excluding Chapter.
        If Me.GetOriginalPropertyValue("TeamName") Is Nothing OrElse (Me.GetOriginalPropertyValue("TeamName") IsNot Nothing AndAlso Not Utilities.StringsEqual(Me.GetOriginalPropertyValue("TeamName").ToString().ToUpper(), Me.TeamName.ToUpper())) Then

            ' Stored teams are searched only for a new team or after a rename that differs
            ' ignoring case. This keeps a saved team from matching its own row; renaming "blue" to
            ' "BLUE" skips the lookup.
            Dim dic As New Hashtable
            If Not String.IsNullOrEmpty(Me.ChapterMasterCustomerId) Then
                dic.Add("CHAPTER_MAST_CUST_ID", Me.ChapterMasterCustomerId)
                dic.Add("CHAPTER_SUB_CUST_ID", Me.ChapterSubCustomerId)
            End If
            dic.Add("TEAM_NAME", Me.TeamName)

            If FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM", dic, Nothing) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' True when any FND_EVENT_TEAM_LINK record holds this team id, for any event.
    ''' </summary>
    Private Function IsTeamLinkExists(ByVal strTeamID As Long) As Boolean
        Return FundRaisingCommon.IsRecordExist(String.Empty, String.Empty, _
                                                                      "FND_EVENT_TEAM_LINK", "FND_EVENT_TEAM_ID", _
                                                                      CStr(strTeamID), False)
    End Function

    ''' <summary>
    ''' True when a link record joins this team to the given previous walk's event detail id.
    ''' </summary>
    Private Function IsTeamExistsInPreviousWalk(ByVal strTeamId As Long, ByVal lngPreviousWalkID As Long) As Boolean

        Dim ht As New Hashtable
        ht.Add("FND_EVENT_DETAIL_ID", lngPreviousWalkID)
        ht.Add("FND_EVENT_TEAM_ID", strTeamId)

        Return FundRaisingCommon.IsRecordExist("FND_EVENT_TEAM_LINK", ht, Nothing)

    End Function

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
