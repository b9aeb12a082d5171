' Parent product session track business object that copies the session summary from a newly chosen
' track code, and refuses deletion while session product tracks still reference it. Each time
' CanDelete is read, it fills a MeetingSessionProductTracks collection filtered on this product
' and track code.
Imports CALNENIX.Common
Imports CALNENIX.Shared.Interfaces

Namespace MeetingInfo
<Global.System.Serializable()> _
Public Class MeetingParentProductTrack
    Inherits CALNENIX.API.Generated.MeetingInfo.MeetingParentProductTrack

#Region " Construction "

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.GetObjectData"/>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "MeetingParentProductTrack"

    Public Overrides Property SessionTrackCode As CALNENIX.API.Core.ICode
        Get
            Return MyBase.SessionTrackCode
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            MyBase.SessionTrackCode = value
            ' Only a new record takes the track description as its summary; an existing record
            ' keeps its stored summary when the track code changes.
            If Me.IsNewObjectFlag Then
                MyBase.SessionSummary = MyBase.SessionTrackCode.Description
            End If
        End Set
    End Property

#End Region

#Region "Delete Validations"

    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim MeetingSessionProductTracks As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks = Nothing

            MeetingSessionProductTracks = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.MeetingInfo, "MeetingSessionProductTracks"), CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)

            With MeetingSessionProductTracks
                .FillMode = CALNENIX.Enumerations.CollectionFillModeEnum.Const_NewOnly

                Dim Filter = .Filter
                ' The filter matches session tracks whose ParentProductId is this object's
                ' ProductId and whose SessionTrackCode is this track's code; Fill then loads them
                ' using the fill mode set above.
                Filter.Add("ParentProductId", MyBase.ProductId)
                Filter.Add("SessionTrackCode", MyBase.SessionTrackCodeString)

                .Fill()

                ' The issue is cleared before the check and raised only when matching rows exist,
                ' in which case deletion is refused.
                CannotDeleteParentSessionTrackIssue.Assert(False, Me)
                If .Count > 0 Then
                    CannotDeleteParentSessionTrackIssue.Assert(True, Me)
                    Return False
                End If

            End With

            Return True

        End Get
    End Property

#End Region


End Class
End Namespace
