Namespace FundRaisingInfo
  ''' <summary>
  ''' Fundraising teams whose solicitor lists are refreshed after a save.
  ''' </summary>
  <System.Serializable()> _
  Public Class FundRaisingTeams
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingTeams

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Add your event handlers here, e.g.

    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    '''  A version of the constructor that allows the OrgId and OrgUnitId to be passed in to allow
    ''' direct instantiation from the Data Services layer.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

      'Add your initialization code here

    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Runs after every save regardless of SaveSuccessful, and refreshes each team's current
    ''' solicitors list so it reflects the saved data.
    ''' </summary>
    Private Sub FundRaisingAppeals_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      Dim Team As CALNENIX.API.FundRaisingInfo.IFundRaisingTeam

      For Each Team In Me.Items
        Team.RefreshCurrentSolicitorsList()
      Next

    End Sub

  End Class
End Namespace
