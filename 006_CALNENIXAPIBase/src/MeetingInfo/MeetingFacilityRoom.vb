' Meeting facility room business object that keeps room ids unique within the parent customer
' facility, derives floor area from length and width, and refuses deletion of rooms that have
' schedules. The id setter and CanDelete clear or raise their validation issue on each call, so
' the issue reflects the latest check.
Imports CALNENIX.Common

Namespace MeetingInfo

<Global.System.Serializable()> _
Public Class MeetingFacilityRoom
    Inherits CALNENIX.API.Generated.MeetingInfo.MeetingFacilityRoom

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

    ''' <inheritdoc/>
    Public Overrides Property FacilityRoomId As String
        Get
            Return MyBase.FacilityRoomId
        End Get
        Set(value As String)

            Dim CustomerFacilities As CALNENIX.API.CustomerInfo.ICustomerFacilities = Nothing

            ' The duplicate check runs only when the room belongs to an ICustomerFacility;
            ' otherwise any value is accepted unchecked.
            If Me.ParentObject Is Nothing = False And TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomerFacility Then

                Dim ExistingRoom As Object = DirectCast(DirectCast(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomerFacility).MeetingFacilityRooms, CALNENIX.API.Core.IBusinessObjectCollection).FindObject("FacilityRoomId", value)
                ' Finding this same object is not a duplicate, so assigning a room its own id
                ' again passes. On a clash the id is blanked and a change notification is raised,
                ' so anything bound to FacilityRoomId sees the cleared value.
                If ExistingRoom Is Nothing OrElse ExistingRoom Is Me Then
                    DuplicateRoomIdIssue.Assert(False, Me)
                    MyBase.FacilityRoomId = value
                Else
                    DuplicateRoomIdIssue.Assert(True, Me)
                    MyBase.FacilityRoomId = ""
                    NotifyPropertyChanged("FacilityRoomId")
                End If
            Else
                MyBase.FacilityRoomId = value
            End If

        End Set
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property RoomSquareArea As Decimal
        Get
            Dim output As Decimal = 0
            ' Zero unless both sides are positive; e.g. 20 by 15 gives 300, while a zero or
            ' negative side gives 0.
            If MyBase.Length > 0 AndAlso MyBase.Width > 0 Then
                output = MyBase.Length * MyBase.Width
            End If
            Return output
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim Output As Boolean = MyBase.CanDelete

            ' The issue is cleared first so it does not carry over from an earlier check, and the
            ' schedule test runs only when the base already allows deletion.
            FacilityScheduleAlreadyExistsIssue.Assert(False, Me)
            If Output Then
                If MyBase.RoomScheduleMasters IsNot Nothing Then
                    If MyBase.RoomScheduleMasters.Count > 0 Then
                        FacilityScheduleAlreadyExistsIssue.Assert(True, Me)
                        Output = False
                    End If
                End If
            End If
            Return Output
        End Get
    End Property

End Class
End Namespace
