' Attaches a yes/no question about deleting a recognition to a business object, with wording the
' caller supplies. Like the other issues here, Assert adds it when the condition is true and
' removes it when the condition is false.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' Delete Recognition.
''' </summary> 
<Serializable()> _
Partial Public Class DeleteRecognitionIssue
    Inherits YesNoIssue
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DeleteRecognitionIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteRecognitionIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' The message is used only when adding. On removal it is ignored, because the key depends only
    ''' on the object's Guid and this type.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteRecognitionIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
