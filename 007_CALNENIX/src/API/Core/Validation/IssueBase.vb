Imports CALNENIX.Common

Namespace API.Core.Validation
    ''' <summary>
    ''' Base for validation issues. An issue's identity comes from its parent guid, concrete type
    ''' and additional key.
    ''' </summary>
    <Serializable()> _
    Public Class IssueBase
        Implements IIssue

        Friend _AdditionalKey As String
        Friend _Caption As String
        Friend _Message As String
        Friend _Severity As IssueSeverityEnum
        Friend _ResponseRequired As Boolean
        Friend _Reference As Object
        Friend _Responses As IssueResponseCollection
        Private _ParentGuid As String


        ''' <summary>
        ''' Defaults to Information, with no response required and an empty key and message.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Default for non message based issues, also usefull for tracing comments ;)
            Me.New(BusinessObject, String.Empty, IssueSeverityEnum.Information, Nothing, False, String.Empty)
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal AdditionalKey As String)
            ' The additional key also becomes the message text.
            Me.New(BusinessObject, AdditionalKey, IssueSeverityEnum.Information, Nothing, False, AdditionalKey)
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal AdditionalKey As String, _
                       ByVal Severity As IssueSeverityEnum, _
                       ByVal Reference As Object, _
                       ByVal ResponseRequired As Boolean, _
                       ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String)
            ' The message text comes from AppMessages, looked up by subsystem and id.
            Me.New(BusinessObject, AdditionalKey, Severity, Reference, ResponseRequired, AppMessages.GetMessage(Subsystem, MessageId, Parameters))
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal AdditionalKey As String, _
                       ByVal Severity As IssueSeverityEnum, _
                       ByVal Reference As Object, _
                       ByVal ResponseRequired As Boolean, _
                       ByVal MessageFormat As String, ByVal ParamArray Parameters() As Object)
            Me.New(BusinessObject, AdditionalKey, Severity, Reference, ResponseRequired, String.Format(MessageFormat, Parameters))
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       Optional ByVal AdditionalKey As String = "", _
                       Optional ByVal Severity As IssueSeverityEnum = IssueSeverityEnum.Information, _
                       Optional ByVal Reference As Object = Nothing, _
                       Optional ByVal ResponseRequired As Boolean = False, _
                       Optional ByVal Message As String = "")
            If BusinessObject Is Nothing = False Then
                _ParentGuid = BusinessObject.Guid
            End If
            ' The key comes from a non-empty AdditionalKey. Without one, an issue with no business
            ' object uses its message as key; otherwise the key stays empty.
            If AdditionalKey IsNot Nothing AndAlso AdditionalKey.Length > 0 Then
                _AdditionalKey = AdditionalKey
            ElseIf BusinessObject Is Nothing Then
                _AdditionalKey = Message
            End If


            _Severity = Severity
            _Reference = Reference
            _ResponseRequired = ResponseRequired
            _Message = Message

        End Sub

        Public Property ParentGuid() As String Implements IIssue.ParentGuid
            Get
                If _ParentGuid Is Nothing Then Return String.Empty
                Return _ParentGuid
            End Get
            Set(ByVal Value As String)
                _ParentGuid = Value
            End Set
        End Property

        Public ReadOnly Property AdditionalKey() As String Implements IIssue.AdditionalKey
            Get
                If _AdditionalKey Is Nothing Then Return String.Empty
                Return _AdditionalKey
            End Get
        End Property

        Public Shared Function GetBusinessObjectKey(ByVal businessObject As IBusinessObject) As String
            Return businessObject.ObjectUniqueId.ToString
        End Function

        Public Overridable ReadOnly Property Key() As String Implements IIssue.Key
            Get
                ' Example: parent "9f2c" with type CALNENIX.API.Core.Validation.YesNoIssue and an
                ' empty key gives "9f2c:CALNENIX.API.Core.Validation.YesNoIssue:".
                ' PermissionIssue.GetKey relies on this format.
                Return String.Format("{0}:{1}:{2}", ParentGuid, Me.GetType.FullName, AdditionalKey)
            End Get
        End Property
        Public Overridable Property Caption() As String Implements IIssue.Caption
            Get
                ' An empty or unset caption falls back to the severity name, e.g. "Error".
                If _Caption = "" Then
                    Return CType(_Severity, System.Enum).ToString
                Else
                    Return _Caption
                End If
            End Get
            Set(ByVal Value As String)
                _Caption = Value
            End Set
        End Property

        Public Overridable Property Message() As String Implements IIssue.Message
            Get
                Return _Message
            End Get
            Set(ByVal Value As String)
                _Message = Value
            End Set
        End Property

        Public Overridable ReadOnly Property FriendlyMessage() As String Implements IIssue.FriendlyMessage
            Get
                ' Example: CALNENIX.API.Core.Validation.YesNoIssue becomes
                ' CALNENIX_API_Core_Validation_YesNoIssue. A new lookup object is built on every
                ' read.
                Dim key As String = Me.GetType.FullName.Replace(".", "_")
                Dim validationFriendlyMsgs As ValidationFriendlyMessages = New ValidationFriendlyMessages(key)
                Return validationFriendlyMsgs.GetFriendlyValidationMessage()
            End Get
        End Property

        Public Overridable Property Severity() As IssueSeverityEnum Implements IIssue.Severity
            Get
                Return _Severity
            End Get
            Set(ByVal Value As IssueSeverityEnum)
                _Severity = Value
            End Set
        End Property

        Public Overridable Property Reference() As Object Implements IIssue.Reference
            Get
                Return _Reference
            End Get
            Set(ByVal Value As Object)
                _Reference = Value
            End Set
        End Property

        Public Overridable ReadOnly Property Responses() As IssueResponseCollection Implements IIssue.Responses
            Get
                ' Created on first read, so Responses is never Nothing.
                If _Responses Is Nothing Then _Responses = New IssueResponseCollection
                Return _Responses
            End Get
        End Property

        Public Overridable ReadOnly Property Response() As IssueResponse Implements IIssue.Response
            Get
                ' Never returns Nothing. With no selection it returns a fresh Empty response whose
                ' value is None.
                If Responses.SelectedResponse Is Nothing Then
                    Return IssueResponse.Empty
                Else
                    Return Responses.SelectedResponse
                End If
            End Get
        End Property

        Public Overridable Property ResponseRequired() As Boolean Implements IIssue.ResponseRequired
            Get
                Return _ResponseRequired
            End Get
            Set(ByVal Value As Boolean)
                _ResponseRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' True only after a response has been selected. ResetResponded clears it.
        ''' </summary>
        Public ReadOnly Property Responded() As Boolean Implements IIssue.Responded
            Get
                Return Responses.Responded
            End Get
        End Property

    End Class
End Namespace
