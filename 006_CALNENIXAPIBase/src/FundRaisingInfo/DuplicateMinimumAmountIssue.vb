' Reports a minimum amount that duplicates another as an error on the business object, naming the
' value in the message. Assert adds the issue when the caller's duplicate check is true and
' otherwise removes it by key.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' Duplicate Minimum Amount: "@Value".
''' </summary> 
<Serializable()> _
Public Class DuplicateMinimumAmountIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Value As Decimal)
        ' The Decimal is formatted with the current culture and keeps its scale, so 250.50 gives
        ' "Duplicate Minimum Amount: 250.50" under an English culture.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, String.Format("Duplicate Minimum Amount: {0}", Value))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateMinimumAmountIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateMinimumAmountIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Value As Decimal)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateMinimumAmountIssue(BusinessObject, Value))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
