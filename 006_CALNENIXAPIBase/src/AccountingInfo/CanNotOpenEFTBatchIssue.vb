' Reports an error when an EFT batch is being opened for editing. The AddIssue flag decides the
' direction: True adds the issue, False removes any earlier one found by the GetKey key.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class CanNotOpenEFTBatchIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "EFT batch can't be open for editing.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotOpenEFTBatchIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal AddIssue As Boolean, ByVal BusinessObject As IBusinessObject)
        ' Callers must pass False on later passes, or the error stays on the object.
        If AddIssue Then
            BusinessObject.ValidationIssues.Add(New CanNotOpenEFTBatchIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
