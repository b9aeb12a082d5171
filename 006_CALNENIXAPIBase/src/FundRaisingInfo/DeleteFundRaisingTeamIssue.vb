' Attaches a yes/no question about deleting a fund-raising team to a business object, with wording
' chosen by the caller. Assert adds it while the caller's condition is true and removes it by the
' object's key when the condition is false.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' Delete Fund raising team.
''' </summary> 
<Serializable()> _
Partial Public Class DeleteFundRaisingTeamIssue
    Inherits YesNoIssue
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        ' The base receives empty text and the caller's message is set afterwards, so Message
        ' holds whatever was passed, including Nothing.
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DeleteFundRaisingTeamIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteFundRaisingTeamIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteFundRaisingTeamIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
