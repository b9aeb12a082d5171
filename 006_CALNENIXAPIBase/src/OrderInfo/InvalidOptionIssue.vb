' Defines a warning for an invalid option selection, which carries either a caller's message or a
' default one. The shared Assert adds the issue to a business object or removes it according to a
' condition, and it ignores a missing object.
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Issue raised when the selected option is invalid
    ''' </summary>
    <Serializable()> _
    Public Class InvalidOptionIssue
        Inherits IssueBase
        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Option Issue"
            ' If the message is Nothing or an empty string, the default text "Option selected is
            ' invalid" is used instead.
            If String.IsNullOrEmpty(strMessage) Then
                strMessage = "Option selected is invalid"
            End If
            Message = strMessage

        End Sub
        ''' <summary>
        ''' Get Key
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key does not include the message, so issues with different texts on the same
            ' object share one key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionIssue).FullName)
        End Function
        ''' <summary>
        ''' Unlike the Shadows Assert in several sibling classes, this one takes an extra message
        ''' argument and returns early when the object is Nothing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            If BusinessObject Is Nothing Then
                Return
            End If

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOptionIssue(BusinessObject, strMessage))
            Else
                ' Removal uses only the object key, so whatever option issue is stored for the
                ' object is cleared, whatever its message.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class

End Namespace
