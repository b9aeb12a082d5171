' Defines a meeting session track and the validation issues that meeting code raises.
' MeetingSessionProductTrack walks from its owning meeting product to that product's parent
' product. From there it gets a session summary and a cached code list of allowed track codes, and
' its Validate flags an empty list. Each issue class pairs a constructor, which fixes the message
' and severity, with a shared GetKey and a shared Assert. GetKey builds a text key, usually the
' object's Guid and the issue type's full name joined by colons. In most classes Assert adds the
' issue to the object's ValidationIssues when its expression is true and removes it by that key
' when false, so callers rerun Assert whenever the checked value changes.
Namespace MeetingInfo
''' <summary>
''' Session track entry that overrides SessionSummary, ParentTrackList and Validate so that all
''' three depend on the tracks defined on the parent product of the meeting product that owns this
''' entry.
''' </summary>
<Serializable()> _
Public Class MeetingSessionProductTrack
    Inherits CALNENIX.API.Generated.MeetingInfo.MeetingSessionProductTrack
#Region "Contstuctors"
    ''' <summary>
    ''' Deserialization constructor used by the Serializable pattern; the base restores the object's
    ''' state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Container and Row overloads let a collection create the entry, optionally from an
    ''' existing data row; the base does all the work.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

    ''' <summary>
    ''' Cache behind ParentTrackList; Nothing means not built yet, and once set it is reused for the
    ''' life of the object.
    ''' </summary>
    Private _ParentTrackList As Core.ICodeList
    ''' <summary>
    ''' The summary is borrowed from the parent product track whose SessionTrackCode equals this
    ''' entry's SessionTrackCodeString; any missing link yields String.Empty rather than Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property SessionSummary() As String
        Get
            Dim sSessionSummary As String = String.Empty
            Dim oMeetingProduct As API.MeetingInfo.IMeetingProduct = Nothing
            Dim oMeetingParentProductTrack As API.MeetingInfo.IMeetingParentProductTrack = Nothing
            Dim oParentProductTracksCol As API.MeetingInfo.IMeetingParentProductTracks = Nothing
            ' Only a parent that is an IMeetingProduct has product info to walk; any other parent
            ' leaves oMeetingProduct as Nothing and the result empty.
            If TypeOf Me.ParentObject Is API.MeetingInfo.IMeetingProduct Then
                oMeetingProduct = Me.ParentObject
            End If
            If oMeetingProduct IsNot Nothing Then
                ' Hops from this meeting product to its product info, then to the parent product,
                ' then to that parent's meeting product, whose track collection holds the track
                ' definitions.
                oParentProductTracksCol = oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.MeetingParentProductTracks
                ' The Count check skips FindObject on an empty collection; with tracks "A" and "B"
                ' on the parent and this entry's code "B", the lookup returns B's record and its
                ' summary.
                If oParentProductTracksCol IsNot Nothing AndAlso oParentProductTracksCol.Count > 0 Then
                    oMeetingParentProductTrack = oParentProductTracksCol.FindObject("SessionTrackCode", SessionTrackCodeString)
                    If oMeetingParentProductTrack IsNot Nothing Then
                        sSessionSummary = oMeetingParentProductTrack.SessionSummary
                    End If
                End If
            End If
            ' Empty when the parent isn't a meeting product, the parent product has no tracks, or
            ' no track code matches.
            Return sSessionSummary
        End Get
    End Property

    ''' <summary>
    ''' Code list of the tracks defined on the parent product, keyed by each track's code string
    ''' with the code's description as its text; built on first read only.
    ''' </summary>
    Public Overrides ReadOnly Property ParentTrackList As Core.ICodeList
        Get
            If _ParentTrackList Is Nothing Then
                ' Assigned before the parent is checked, so a parent that isn't a meeting product
                ' caches an empty list, and later reads return that same empty list without
                ' retrying.
                _ParentTrackList = New Core.CodeList
                Dim oMeetingProduct As API.MeetingInfo.IMeetingProduct = Nothing
                If TypeOf Me.ParentObject Is API.MeetingInfo.IMeetingProduct Then
                    oMeetingProduct = Me.ParentObject
                End If
                If oMeetingProduct IsNot Nothing Then
                    ' Adds one entry per parent track in collection order; three parent tracks
                    ' give a list whose Count is 3.
                    For Each oTrack As API.MeetingInfo.IMeetingParentProductTrack In oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.MeetingParentProductTracks
                        ' The code string is the key and the description the display text,
                        ' matching the value SessionSummary searches on.
                        _ParentTrackList.Add(oTrack.SessionTrackCodeString, oTrack.SessionTrackCode.Description)
                    Next
                End If
            End If
            Return _ParentTrackList
        End Get
    End Property
    ''' <summary>
    ''' Reading ParentTrackList builds and caches the list if needed, then Count = 0 is the
    ''' expression, so the not-defined issue applies only when the parent product offers no tracks.
    ''' </summary>
    Public Overrides Sub Validate()
        ParentProductSessionTrackNotDefinedIssue.Assert(ParentTrackList.Count = 0, Me)
    End Sub
End Class

''' <summary>
''' Yes/No issue built with the base overload that takes a string, a number and a parameter array
''' instead of a literal message; its Assert keeps at most one instance per object.
''' </summary>
<Serializable()> _
Public Class AutomaticallyCreateRoomAndConfigurationScheduleIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", CType(1, API.Core.Validation.IssueSeverityEnum), "MTG", 20, New String() {""})
    End Sub
    ''' <summary>
    ''' The key is the object's Guid, a colon, the type's full name and a trailing colon, for
    ''' example "&lt;guid&gt;:&lt;full type name&gt;:"; BusinessObject must not be Nothing.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AutomaticallyCreateRoomAndConfigurationScheduleIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            ' An IndexOf result below zero means no issue of this type is attached yet, so
            ' repeated true asserts leave a single instance.
            If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) < 0 Then
                BusinessObject.ValidationIssues.Add(New AutomaticallyCreateRoomAndConfigurationScheduleIssue(BusinessObject))
            End If
        Else
            ' A false expression removes by the same key GetKey builds, so the add and remove
            ' paths must agree on the key format.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Asks whether a new facility should replace the meeting's current primary location; both GetKey
''' and Assert accept a Nothing object.
''' </summary>
<Serializable()> _
Public Class PrimaryFacilityChangeIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "The meeting already has a primary location. Do you want to replace it with the new facility?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' With no object the Guid segment is empty, giving ":<full type name>:", the same shape
        ' ClearAllScheduleIssue uses.
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(PrimaryFacilityChangeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryFacilityChangeIssue).FullName)
        End If
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' A Nothing object makes Assert do nothing at all instead of reaching ValidationIssues.
        If BusinessObject IsNot Nothing Then
            If Expression Then
                ' Adds without first looking up the key, unlike the IndexOf-guarded Asserts in
                ' this file.
                BusinessObject.ValidationIssues.Add(New PrimaryFacilityChangeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class
''' <summary>
''' Confirmation raised on a whole collection rather than on one object, so it carries no parent
''' business object.
''' </summary>
<Serializable()> _
Public Class ClearAllScheduleIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    ''' <summary>
    ''' Raised on the collection, so it has no parent object; No lets the schedules be deleted.
    ''' </summary>
    Public Sub New(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the object; the collection argument matters only in Assert, which
        ' picks whose ValidationIssues list receives the issue.
        MyBase.New(Nothing, String.Empty)
        Me.Message = "All room schedules of the meeting will be deleted. Do you want to keep them?"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection) As String
        ' Ignores its argument, so every collection gets the same key ":<full type name>:", with
        ' the empty leading segment in place of a Guid.
        Return String.Format(":{0}:", GetType(ClearAllScheduleIssue).FullName)
    End Function
    ''' <summary>
    ''' Only adds; a false expression leaves any earlier issue in the collection's list.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        If Expression Then
            BusinessObjectCollection.ValidationIssues.Add(New ClearAllScheduleIssue(BusinessObjectCollection))
        End If
    End Sub
End Class
''' <summary>
''' Yes/No issue carrying caller-supplied parameters; because Assert adds at most one per object,
''' the parameters of later true asserts are dropped while the first issue stays.
''' </summary>
<Serializable()> _
Public Class CannotCreateRoomScheduleIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ParametersArray() As String)
        MyBase.New(BusinessObject, "", Nothing, "MTG", 26, ParametersArray)
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotCreateRoomScheduleIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ParametersArray() As String)
        If Expression Then
            If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) < 0 Then
                BusinessObject.ValidationIssues.Add(New CannotCreateRoomScheduleIssue(BusinessObject, ParametersArray))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Asks before changing a facility that already has sessions scheduled; Assert keeps at most one
''' instance per object.
''' </summary>
<Serializable()> _
Public Class ChangePrimaryFacilityIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Sessions are scheduled at the current facility. Do you want to change the facility?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangePrimaryFacilityIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) < 0 Then
                BusinessObject.ValidationIssues.Add(New ChangePrimaryFacilityIssue(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Asks whether the old primary facility should also leave the meeting's locations; guarded against
''' duplicates the same way as ChangePrimaryFacilityIssue.
''' </summary>
<Serializable()> _
Public Class DeletePreviousPrimaryFacilityIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Do you want to delete the previous primary facility from the meeting's locations?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeletePreviousPrimaryFacilityIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) < 0 Then
                BusinessObject.ValidationIssues.Add(New DeletePreviousPrimaryFacilityIssue(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Yes/No issue keyed per property, so one object can carry several at once, one for each property
''' name passed to Assert.
''' </summary>
<Serializable()> _
Public Class SessionIsOutsideMeetingDatesIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag() As String)
        ' Strips spaces from the first tag, so MessageTag(0) must be non-null here; the whole tag
        ' array is also passed on as parameters.
        MyBase.New(BusinessObject, MessageTag(0).Replace(" ", ""), Nothing, "MTG", 2, MessageTag)
    End Sub
    ''' <summary>
    ''' The third key segment is the first tag with spaces removed, so tag "Start Date" gives
    ''' "&lt;guid&gt;:&lt;full type name&gt;:StartDate"; a Nothing or empty array gives an empty
    ''' segment.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag() As String) As String
        Dim sTag As String = ""
        If MessageTag IsNot Nothing AndAlso MessageTag.Length > 0 AndAlso MessageTag(0) IsNot Nothing Then
            sTag = MessageTag(0).Replace(" ", "")
        End If
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(SessionIsOutsideMeetingDatesIssue).FullName, sTag)
    End Function
    ''' <summary>
    ''' Wraps PropertyName in a one-element array so that construction and key use the same tag;
    ''' removing for "Start Date" leaves an issue raised for "End Date" in place.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String)
        ' The bound 0 declares an array with exactly one element, index 0.
        Dim MessageTag(0) As String
        MessageTag(0) = PropertyName
        If Expression Then
            BusinessObject.ValidationIssues.Add(New SessionIsOutsideMeetingDatesIssue(BusinessObject, MessageTag))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, MessageTag))
        End If
    End Sub
End Class
''' <summary>
''' Informational, non-Yes/No counterpart of SessionIsOutsideMeetingDatesIssue for requirements,
''' with the same per-property key scheme and a fixed message.
''' </summary>
<Serializable()> _
Public Class SessionRequirementIsOutsideMeetingDatesIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag() As String)
        MyBase.New(BusinessObject, MessageTag(0).Replace(" ", ""), API.Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Requirement dates should be between Meeting/Session dates.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag() As String) As String
        Dim sTag As String = ""
        If MessageTag IsNot Nothing AndAlso MessageTag.Length > 0 AndAlso MessageTag(0) IsNot Nothing Then
            sTag = MessageTag(0).Replace(" ", "")
        End If
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(SessionRequirementIsOutsideMeetingDatesIssue).FullName, sTag)
    End Function
    ''' <summary>
    ''' Same tagging as the session version: true adds with no prior lookup, and false removes only
    ''' the issue for that property.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String)
        Dim MessageTag(0) As String
        MessageTag(0) = PropertyName
        If Expression Then
            BusinessObject.ValidationIssues.Add(New SessionRequirementIsOutsideMeetingDatesIssue(BusinessObject, MessageTag))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, MessageTag))
        End If
    End Sub
End Class
''' <summary>
''' Asks whether the attendance default should be changed for the meeting's sessions; as with
''' PrimaryFacilityChangeIssue, a Nothing object yields an empty-Guid key and an Assert that does
''' nothing.
''' </summary>
<Serializable()> _
Public Class AttendanceDefaultFlagChangeIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Do you want to change the attendance default flag for this meeting's sessions?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(AttendanceDefaultFlagChangeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AttendanceDefaultFlagChangeIssue).FullName)
        End If
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AttendanceDefaultFlagChangeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class
''' <summary>
''' Confirmation to stop enforcing the master block once rooms are assigned; Assert adds on every
''' true call without checking the key first.
''' </summary>
<Serializable()> _
Public Class EnforceMasterBlockFlagIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Rooms are already assigned to sessions. Do you want to stop enforcing the master block?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EnforceMasterBlockFlagIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EnforceMasterBlockFlagIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Same pattern as EnforceMasterBlockFlagIssue, applied to inventory instead of rooms.
''' </summary>
<Serializable()> _
Public Class EnforceInventoryFlagIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Inventory is already assigned to sessions. Do you want to stop enforcing inventory?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EnforceInventoryFlagIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EnforceInventoryFlagIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Informational issue whose fixed text explains that the flag can't be unchecked while meeting
''' room inventory exists.
''' </summary>
<Serializable()> _
Public Class PredefinedConferenceRoomInventoryExistsIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Meeting Room inventory exists, this flag cannot be unchecked.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PredefinedConferenceRoomInventoryExistsIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PredefinedConferenceRoomInventoryExistsIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Asks whether to update the general session's times; GetKey accepts Nothing, but Assert reads
''' ValidationIssues from the object, so it needs a real one.
''' </summary>
<Serializable()> _
Public Class GeneralSessionStartAndEndDateTimeUpdateIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Do you want to update the general session's start and end date and time?"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(GeneralSessionStartAndEndDateTimeUpdateIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(GeneralSessionStartAndEndDateTimeUpdateIssue).FullName)
        End If
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            ' Guarded add: repeated true asserts leave one issue.
            If BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) < 0 Then
                BusinessObject.ValidationIssues.Add(New GeneralSessionStartAndEndDateTimeUpdateIssue(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Error-severity issue with a fixed message about a room name already used within the facility.
''' </summary>
<Serializable()> _
Public Class DuplicateRoomIdIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Room name already exists for this facility.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateRoomIdIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DuplicateRoomIdIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Error-severity issue with a fixed message relating minimum registrations to capacity.
''' </summary>
<Serializable()> _
Public Class MinRequiredRegistrationsIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "MinRequiredRegistrations should be less then the capacity.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MinRequiredRegistrationsIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New MinRequiredRegistrationsIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Warning rather than Error severity, with a fixed message about capacity and registrations.
''' </summary>
<Serializable()> _
Public Class CapacityIsLessThanRegistrationIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Capacity is less than Registrations.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CapacityIsLessThanRegistrationIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CapacityIsLessThanRegistrationIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Warning with fixed text; like the other fixed-text issues, its key does not depend on the
''' message.
''' </summary>
<Serializable()> _
Public Class ConfigurationCodeRequiredIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Meeting Product requires a value for the Room Configuration property when Facility Room is selected")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfigurationCodeRequiredIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ConfigurationCodeRequiredIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Warning with fixed text about the configuration code, keyed only by Guid and type.
''' </summary>
<Serializable()> _
Public Class InvalidConfigurationCodeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Invalid Configuration Code.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidConfigurationCodeIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidConfigurationCodeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Warning whose message is chosen per call and defaults to "Invalid Facility"; the key leaves out
''' the message, so a false Assert removes the issue whatever text it was raised with.
''' </summary>
<Serializable()> _
Public Class InvalidFacilityIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Message As String)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, Message)
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFacilityIssue).FullName)
    End Function
    ''' <summary>
    ''' Each true call builds a new issue with the given text and adds it without looking up the
    ''' key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional Message As String = "Invalid Facility")
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidFacilityIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Warning with fixed text about the room ID, keyed only by Guid and type.
''' </summary>
<Serializable()> _
Public Class InvalidFacilityRoomIDIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Invalid Room ID.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFacilityRoomIDIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidFacilityRoomIDIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Same scheme as InvalidFacilityIssue, but the caller must always supply the message.
''' </summary>
<Serializable()> _
Public Class InvalidProductCodeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, Message)
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductCodeIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal sMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidProductCodeIssue(BusinessObject, sMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' The message is built from the customer type, so "Ship-to" gives "Ship-to does not exist in the
''' database."; an empty parameter array is passed to the base.
''' </summary>
<Serializable()> _
Public Class InvalidCustomerIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, CustomerType As String)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, CustomerType & " does not exist in the database.", New String() {})
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional CustomerType As String = "Cusotmer")
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidCustomerIssue(BusinessObject, CustomerType))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' The minimum is formatted into the text: nMaxTickets 3 gives "Max Tickets cannot be less than
''' 3.", and leaving it out gives 1.
''' </summary>
<Serializable()> _
Public Class MaxTicketIsLessThanOrderQuantityIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional nMaxTickets As Integer = 1)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Max Tickets cannot be less than " & nMaxTickets.ToString() & ".")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MaxTicketIsLessThanOrderQuantityIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional nMaxTickets As Integer = 1)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New MaxTicketIsLessThanOrderQuantityIssue(BusinessObject, nMaxTickets))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Warning with fixed text about start and end dates for a product that is not multi-day.
''' </summary>
<Serializable()> _
Public Class NotAMultiDayProductIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Start and End Dates has to be same for a Non Multi-Day Product.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotAMultiDayProductIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NotAMultiDayProductIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Puts the offending product code in the text, so "P100" gives "P100 is not a parent meeting
''' product."
''' </summary>
<Serializable()> _
Public Class NotAParentMeetingProductIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductCode As String)
        MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, False, ProductCode & " is not a parent meeting product.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotAParentMeetingProductIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductCode As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NotAParentMeetingProductIssue(BusinessObject, ProductCode))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


''' <summary>
''' Warning issue filled in through properties rather than constructor arguments; its Message is
''' composed only when IsRoomAlreadyBlocked is set.
''' </summary>
<Serializable()> _
Public Class RoomAlreadyBlockedIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' Uses the object-only base constructor, then sets severity, the response flag and the
        ' caption directly.
        MyBase.New(BusinessObject)
        Severity = API.Core.Validation.IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "RoomAlreadyBlockedIssue"
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RoomAlreadyBlockedIssue).FullName)
    End Function
    Private _OrderLineNumber As Integer
    Private _StartTime As String
    Private _EndTime As String
    Private _IsRoomAlreadyBlocked As Boolean
    Private _ProductName As String
    Private _Room As String
    Public Property StartTime As String
        Get
            Return _StartTime
        End Get
        Set(ByVal value As String)
            _StartTime = value
        End Set
    End Property
    Public Property EndTime As String
        Get
            Return _EndTime
        End Get
        Set(ByVal value As String)
            _EndTime = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this flag composes Message, so Room, ProductName, StartTime and EndTime must be set
    ''' before it; changing them afterwards leaves the old text.
    ''' </summary>
    Public Property IsRoomAlreadyBlocked As Boolean
        Get
            Return _IsRoomAlreadyBlocked
        End Get
        Set(ByVal value As Boolean)
            _IsRoomAlreadyBlocked = value
            ' Room "Hall A", ProductName "Keynote", StartTime "09:00" and EndTime "10:00" give
            ' "Hall A already blocked for Keynote on 09:00 and 10:00"; a value that was never set
            ' adds an empty string.
            Message = Room & " already blocked for " & ProductName & " on " & StartTime & " and " & EndTime
        End Set
    End Property
    Public Property ProductName As String
        Get
            Return _ProductName
        End Get
        Set(ByVal value As String)
            _ProductName = value
        End Set
    End Property
    Public Property Room As String
        Get
            Return _Room
        End Get
        Set(ByVal value As String)
            _Room = value
        End Set
    End Property
End Class
End Namespace
