Imports System.Runtime.Serialization
Imports CALNENIX.API.Generated.MeetingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo


    ''' <summary>
    ''' Badge layout entry. Each setter below checks that no other entry in the same container uses
    ''' the same line number and position.
    ''' </summary>
    <Serializable()>
    Public Class MeetingBadgeConfigDetail
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingBadgeConfigDetail

        ''' <summary>
        ''' Initializes a new instance of the MeetingBadgeConfigDetail class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the MeetingBadgeConfigDetail class. This constructor is used when a new
        ''' instance of the business object is created from the New item menu.
        ''' </summary>
        ''' <param name="Container">A reference to the collection that this business object resides in.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the MeetingBadgeConfigDetail class. This constructor is used when an existing
        ''' business object is loaded from a DataRow.
        ''' </summary>
        ''' <param name="Container">A reference to the collection that this business object resides in.</param>
        ''' <param name="Row">The DataRow to load the business object from.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the MeetingBadgeConfigDetail class.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub


        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides Property BadgeFieldCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.BadgeFieldCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)

                MyBase.BadgeFieldCode = Value

                'FieldCodeOnScreen has to be synched with BadgeFieldCode
                If BadgeFieldCode IsNot Nothing Then
                    ' FieldCaptionOnScreen is only refreshed when a code is present; clearing the
                    ' code leaves the previous caption in place.
                    Me.FieldCaptionOnScreen = Me.BadgeFieldCode.ToString()
                End If

                'show validation issue on screen if validation fails
                Dim isValidationSuccess = IsKeyExists(Me.LineNumberCodeString, Me.PositionCodeString)
                ' IsKeyExists returns True when another entry already holds this line and
                ' position. The issue is raised in that case, and the new code value is then
                ' reset.
                BadgeFieldLineNoPositionAlreadyExistsIssue.Assert(isValidationSuccess, Me)
                If isValidationSuccess AndAlso MyBase.BadgeFieldCode IsNot Nothing Then
                    'this will allow user to again enter new BadgeField Code
                    MyBase.BadgeFieldCode.ResetCodeValue()
                End If
            End Set
        End Property

        Public Overrides Property LineNumberCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.LineNumberCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.LineNumberCode = Value

                'show validation issue on screen if validation fails
                Dim isValidationSuccess = IsKeyExists(If(Value Is Nothing, Nothing, Value.Code), Me.PositionCodeString)
                BadgeFieldLineNoPositionAlreadyExistsIssue.Assert(isValidationSuccess, Me)
                If isValidationSuccess AndAlso MyBase.LineNumberCode IsNot Nothing Then
                    'this will allow user to again enter new LineNumber Code
                    MyBase.LineNumberCode.ResetCodeValue()
                End If
            End Set
        End Property

        Public Overrides Property PositionCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.PositionCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.PositionCode = Value

                'show validation issue on screen if validation fails
                Dim isValidationSuccess = IsKeyExists(Me.LineNumberCodeString, If(Value Is Nothing, Nothing, Value.Code))
                BadgeFieldLineNoPositionAlreadyExistsIssue.Assert(isValidationSuccess, Me)
                If isValidationSuccess AndAlso MyBase.PositionCode IsNot Nothing Then
                    'this will allow user to again enter new Position Code
                    MyBase.PositionCode.ResetCodeValue()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when a different entry (by Guid) matches both codes. An empty
        ''' container returns False.
        ''' </summary>
        Private Function IsKeyExists(ByVal LineNo As String, ByVal Position As String) As Boolean
            ' The container must be an IMeetingBadgeConfigDetails, otherwise CType throws
            ' InvalidCastException.
            For Each oMeetingBadgeConfigDetail As IMeetingBadgeConfigDetail In CType(Me.Container, IMeetingBadgeConfigDetails)

                If Common.Utilities.StringsEqual(oMeetingBadgeConfigDetail.LineNumberCodeString, LineNo) _
                    AndAlso Common.Utilities.StringsEqual(oMeetingBadgeConfigDetail.PositionCodeString, Position) _
                    AndAlso Me.Guid <> oMeetingBadgeConfigDetail.Guid Then
                    Return True
                End If

            Next
            Return False
        End Function

    End Class

End Namespace
