' Reports an error when more than one default for web flag is checked for a receipt type, naming
' that code in the message. Assert adds it on a True condition and removes it by key otherwise.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class DefaultForWebFlagAlreadyExistIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ReceiptTypeCode As String)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Multiple Default for Web flags are checked for the receipt type: " & ReceiptTypeCode)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' The receipt type code is not part of the key, so a call with False for any receipt type
        ' clears this issue from the object.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DefaultForWebFlagAlreadyExistIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal ReceiptTypeCode As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DefaultForWebFlagAlreadyExistIssue(BusinessObject, ReceiptTypeCode))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
