' Flags or clears a yes/no issue attached to a business object. Assert takes a condition computed
' by the caller: true adds a fresh instance carrying the given message to ValidationIssues, and
' false removes the entry found under GetKey's key. A Nothing object is ignored.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<System.Serializable()>
Partial Public Class DeleteEvent
    Inherits YesNoIssue
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            ' With no object the Guid slot is empty, so the key begins with a colon, as in ":<full
            ' type name>:".
            Return String.Format("{0}:{1}:", String.Empty, GetType(DeleteEvent).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteEvent).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            ' there is an issue - add it
            BusinessObject.ValidationIssues.Add(New DeleteEvent(BusinessObject, Message))
        Else
            ' no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
