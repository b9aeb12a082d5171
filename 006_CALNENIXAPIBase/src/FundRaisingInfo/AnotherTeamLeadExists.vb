' Raises or clears a yes/no validation issue on a business object. A caller evaluates its own
' condition and hands it to Assert, which adds a new instance to the object's ValidationIssues
' when true and removes the entry keyed by GetKey when false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<System.Serializable()>
Partial Public Class AnotherTeamLeadExists
    Inherits YesNoIssue
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        ' The base gets an empty message, and the caller's text is set afterwards through the
        ' Message property.
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(AnotherTeamLeadExists).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnotherTeamLeadExists).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            ' there is an issue - add it
            BusinessObject.ValidationIssues.Add(New AnotherTeamLeadExists(BusinessObject, Message))
        Else
            ' no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
