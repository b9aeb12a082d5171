' Describes an error raised when a membership being terminated or transferred was the basis for
' certifications the customer earned. The constructor builds the message text and records the
' current expiration date and whether a recertification is pending. The settable properties then
' carry the caller's answer: whether to change the date, the new date, whether to cancel the
' recertification or the change, and whether the issue was answered. Assert adds a fresh issue on
' a true expression, removes the keyed entry otherwise, and does nothing when the object is
' Nothing.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> Public Class CertificationExpirationIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Private oResponse As CALNENIX.API.Core.Validation.IssueResponse

#Region " Member Variables "

        ''' <summary>
        ''' Expiration date passed in at construction and exposed read-only.
        ''' </summary>
        Private _CertificationExpirationDate As DateTime

        Private _ReCertificationExists As Boolean

        ''' <summary>
        ''' Starts True, so unless a caller clears it the recorded answer is to change the
        ''' expiration date.
        ''' </summary>
        Private _ChangeExpirationDate As Boolean = True

        Private _CancelRecertification As Boolean

        Private _IssueResponded As Boolean

        Private _CancelChange As Boolean

        ''' <summary>
        ''' Holds DateTime's default value until a caller sets it.
        ''' </summary>
        Private _NewCertificationExpirationDate As DateTime

#End Region

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As API.OrderInfo.IOrderDetail, ByVal CertificationExpirationDate As DateTime, _
            ByVal ReCertificationExists As Boolean, ByVal strFulFillStatus As String)
            MyBase.New(BusinessObject)

            Dim sb As New StringBuilder

            Severity = Validation.IssueSeverityEnum.Error

            sb.Append("Membership that is being")

            ' Only status "T" or "X" inserts a verb; any other status, including an empty one,
            ' leaves the sentence without one. For "X" with a pending recertification, the text
            ' gains both the transfer word and the recertification sentence before the closing
            ' question.
            If strFulFillStatus = "T" Then
                sb.Append(" terminated ")
            ElseIf strFulFillStatus = "X" Then
                sb.Append(" tranferred ")
            End If
            sb.Append(" was the requirement for a certification(s) earned by customer. ")

            If ReCertificationExists Then
                sb.Append("Also, a recertification linked to certification is pending.")
            End If

            sb.Append("What do you want to do?")
            ' Only Severity and Message are set here; Caption and the response settings keep
            ' whatever the base class gives them.
            Message = sb.ToString

            _CertificationExpirationDate = CertificationExpirationDate
            _ReCertificationExists = ReCertificationExists

        End Sub

#End Region

#Region " Public Shared Methods "

        Public Shared Function GetKey(ByVal BusinessObject As API.OrderInfo.IOrderDetail) As String
            ' The key is the Guid, the full type name and a trailing colon, so each object holds
            ' at most one key of this type whatever the date or status.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CertificationExpirationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal CertificationExpirationDate As DateTime, _
            ByVal ReCertificationExists As Boolean, ByVal strFulFillStatus As String)

            Dim oIss As CertificationExpirationIssue = Nothing

            If BusinessObject IsNot Nothing Then
                Dim key As String = CertificationExpirationIssue.GetKey(BusinessObject)

                ' Each true call builds a new issue from the current arguments, so the message
                ' reflects the latest status and recertification flag.
                If Expression Then
                    oIss = New CertificationExpirationIssue(BusinessObject, CertificationExpirationDate, _
                        ReCertificationExists, strFulFillStatus)
                    BusinessObject.ValidationIssues.Add(oIss)
                Else
                    BusinessObject.ValidationIssues.Remove(key)
                End If

            End If

        End Sub

#End Region

#Region " Public Properties "

        Public ReadOnly Property CertificationExpirationDate() As DateTime
            Get
                Return _CertificationExpirationDate
            End Get
        End Property

        Public ReadOnly Property ReCertificationExists() As Boolean
            Get
                Return _ReCertificationExists
            End Get
        End Property

        Public Property ChangeExpirationDate() As Boolean
            Get
                Return _ChangeExpirationDate
            End Get
            Set(ByVal Value As Boolean)
                _ChangeExpirationDate = Value
            End Set
        End Property

        Public Property NewCertificationExpirationDate() As DateTime
            Get
                Return _NewCertificationExpirationDate
            End Get
            Set(ByVal Value As DateTime)
                _NewCertificationExpirationDate = Value
            End Set
        End Property

        Public Property CancelRecertification() As Boolean
            Get
                Return _CancelRecertification
            End Get
            Set(ByVal Value As Boolean)
                _CancelRecertification = Value
            End Set
        End Property

        ''' <summary>
        ''' Set from outside once the user answers; nothing in this class sets it.
        ''' </summary>
        Public Property IssueResponded() As Boolean
            Get
                Return _IssueResponded
            End Get
            Set(ByVal Value As Boolean)
                _IssueResponded = Value
            End Set
        End Property

        Public Property CancelChange() As Boolean
            Get
                Return _CancelChange
            End Get
            Set(ByVal Value As Boolean)
                _CancelChange = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
