' Defines the issue for a contract id that is invalid, expired or not yet effective. The
' constructor's IsWarning flag chooses one of two forms: an alert that needs a Yes or No answer,
' with Yes as the default, or a plain warning that needs no answer. The IsExpired, IsInFuture and
' IsInvalid setters then replace the general message with a more specific one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Serializable()> _
    Public Class InvalidContractIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal ContractId As Long, _
                       ByVal IsWarning As Boolean)

            MyBase.New(BusinessObject)

            ' With IsWarning True, the responses carry Nothing as their second argument, so the
            ' answer is tied to no line or object. With IsWarning False, the Responses list is
            ' left empty.
            If IsWarning Then
                Severity = IssueSeverityEnum.InformationalAlert
                ResponseRequired = True
                Dim oResponse As IssueResponse = New IssueResponse(StandardResponseEnum.Yes, Nothing, "Yes")
                Responses.Add(oResponse)
                Responses.DefaultResponse = oResponse
                oResponse = New IssueResponse(StandardResponseEnum.No, Nothing, "No")
                Responses.Add(oResponse)
            Else
                Severity = IssueSeverityEnum.Warning
                ResponseRequired = False
            End If
            Caption = "Invalid Contract Issue"

            ' The id must be stored before the message is built, because the message reads this
            ' field. The Long is converted to a String when it is assigned.
            _ContractId = ContractId

            ' For example, ContractId 42 gives "Contract Id 42 is invalid or has expired."
            Message = "Contract Id " & _ContractId & " is invalid or has expired."

        End Sub


        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidContractIssue).FullName)
        End Function


        ''' <summary>
        ''' Holds the contract id as text for the messages built by the constructor and the three
        ''' flag setters.
        ''' </summary>
        Private _ContractId As String

        Private _IsExpired As Boolean
        ''' <summary>
        ''' Setting this to True overwrites Message. Setting it to False only clears the flag and
        ''' leaves the current text alone. If more than one flag is set to True, the message from
        ''' the last setter called wins.
        ''' </summary>
        Public Property IsExpired() As Boolean
            Get
                Return _IsExpired
            End Get
            Set(ByVal value As Boolean)
                _IsExpired = value
                If value Then
                    Message = "Contract Id " & _ContractId & " has expired. Order cannot be created for this contract."
                End If
            End Set
        End Property


        Private _IsInFuture As Boolean
        ''' <summary>
        ''' Setting this to True swaps in a question about a begin date in the future. That question
        ''' only makes sense on an issue built with IsWarning True, because only that form has Yes
        ''' and No responses.
        ''' </summary>
        Public Property IsInFuture() As Boolean
            Get
                Return _IsInFuture
            End Get
            Set(ByVal value As Boolean)
                _IsInFuture = value
                If value Then
                    Message = "Contract Id " & _ContractId & " has an effective begin date in the future. Do you want to proceed?"
                End If
            End Set
        End Property

        Private _IsInvalid As Boolean
        ''' <summary>
        ''' Setting this to True sets the message to "is invalid" without the expiry wording.
        ''' Setting it to False leaves Message unchanged.
        ''' </summary>
        Public Property IsInvalid() As Boolean
            Get
                Return _IsInvalid
            End Get
            Set(ByVal value As Boolean)
                _IsInvalid = value
                If value Then
                    Message = "Contract Id " & _ContractId & " is invalid."
                End If
            End Set
        End Property


    End Class

End Namespace
