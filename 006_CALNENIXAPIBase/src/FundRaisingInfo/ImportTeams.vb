' Maintains a yes/no issue on a business object whose message is supplied on each call. Assert
' acts on a condition the caller has already evaluated: true adds a new instance to
' ValidationIssues, and false removes whatever sits under GetKey's key. A Nothing object returns
' early.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<System.Serializable()>
Partial Public Class ImportTeams
    Inherits YesNoIssue
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        ' Message is assigned after the base constructor, which was given an empty string.
        Me.Message = Message
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(ImportTeams).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ImportTeams).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            ' there is an issue - add it
            BusinessObject.ValidationIssues.Add(New ImportTeams(BusinessObject, Message))
        Else
            ' no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
