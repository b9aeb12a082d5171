' Error raised when an invalid transfer product is selected, with its whole message text supplied
' by the caller; Assert adds it on a true expression and removes it otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo


    <Serializable()> Public Class InvalidTransferProductSelectedIssue : Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Transfer Product Selected Issue"
            ' The caption is fixed, but the message is whatever the caller passed.
            Message = strMessage

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTransferProductSelectedIssue).FullName)
        End Function

        ''' <summary>
        ''' strMessage is optional; when it is omitted, its empty default becomes the issue's
        ''' message.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, Optional ByVal strMessage As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTransferProductSelectedIssue(BusinessObject, strMessage))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Remove runs only when Contains finds the key.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class
End Namespace
