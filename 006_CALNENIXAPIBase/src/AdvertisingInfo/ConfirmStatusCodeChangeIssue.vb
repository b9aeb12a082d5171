' Yes/no issue that asks the user to confirm a status code change, using a message supplied by the
' caller. Assert adds it when the expression is true and removes it by key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace AdvertisingInfo
    <Serializable()> _
    Public Class ConfirmStatusCodeChangeIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' The base receives an empty string and Message is set afterwards, so the caller's
            ' text replaces whatever the base set.
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = Message
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The message is not part of the key, so one key covers this issue on each object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmStatusCodeChangeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmStatusCodeChangeIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
