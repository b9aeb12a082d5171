' Warns that a batch can be made available only while its status is editing. Assert adds the
' warning when the caller's condition is True and removes it by the GetKey key when False, so one
' call per check keeps the object's ValidationIssues current.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class BatchCanBeMadeAvailableOnlyIfInEditStateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Raised at Warning severity, not Error.
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "Only Batches with status of 'EDITING' can be made available.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchCanBeMadeAvailableOnlyIfInEditStateIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchCanBeMadeAvailableOnlyIfInEditStateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
