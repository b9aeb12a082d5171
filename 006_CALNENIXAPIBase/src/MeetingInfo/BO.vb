Imports CALNENIX.API.Core

Namespace MeetingInfo

#Region "Meeting Facility Rooms BO"

  <Serializable()> _
  Public Class MeetingFacilityRooms
    Inherits Generated.MeetingInfo.MeetingFacilityRooms

#Region "Constructors"

    ''' <summary>
    ''' Called by the runtime when an instance is deserialized. It must chain to the base so the
    ''' state stored in info is restored.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Put any custom constructor code here that should run on deserialization.
    End Sub

    Public Sub New()
      MyBase.New()
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

#End Region

  End Class

#End Region

#Region "Meeting Parent Product Track"

  <Serializable()> _
  Public Class MeetingParentProductTracks
    Inherits Generated.MeetingInfo.MeetingParentProductTracks

#Region "Constructors"

    ''' <summary>
    ''' Called by the runtime when an instance is deserialized. It must chain to the base so the
    ''' state stored in info is restored.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Put any custom constructor code here that should run on deserialization.
    End Sub

    Public Sub New()
      MyBase.New()
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
      'Put any custom constructor code here that should run when a new instance 
      'is created, after all other constructor code has run. 
    End Sub

#End Region

    ''' <summary>
    ''' Base validation runs first. Afterwards, every record in the collection has its answered
    ''' track-deletion warning cleared.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
      Dim bValid As Boolean = MyBase.Validate()

      For rec As Integer = 0 To Count - 1
        RemoveCannotDeleteParentSessionTrackIssueExist(Me(rec))
      Next
      Return bValid
    End Function

#Region "Remove Issue from responded grid"

    ''' <summary>
    ''' Only records not in the Deleted state are affected, and only issues that were responded to.
    ''' Unanswered warnings stay, and so do all warnings on deleted records.
    ''' </summary>
    Private Sub RemoveCannotDeleteParentSessionTrackIssueExist(ByVal oRecord As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack)
      Dim RecCt As Integer

      ' The upper bound is fixed when the loop starts. Exiting after the first removal means at
      ' most one matching issue per record is cleared on each call.
      For RecCt = 0 To DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ValidationIssuesForMe.Count - 1
        ' The key is matched by substring, so any issue key containing
        ' "CannotDeleteParentSessionTrackIssue" qualifies.
        If DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted AndAlso _
           DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ValidationIssuesForMe.Item(RecCt).Key.Contains("CannotDeleteParentSessionTrackIssue") AndAlso _
           DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ValidationIssuesForMe.Item(RecCt).Responded Then
          DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ValidationIssues.Remove(DirectCast(oRecord, CALNENIX.API.Core.IBusinessObject).ValidationIssuesForMe.Item(RecCt))
          Exit For
        End If
      Next RecCt

    End Sub
#End Region

  End Class

#End Region

End Namespace
