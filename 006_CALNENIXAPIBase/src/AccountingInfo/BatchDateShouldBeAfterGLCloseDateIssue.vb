' Rejects a batch whose date is not later than the organization's general ledger close date.
' Assert reads the close date from the cached organization for the object's OrgId, then adds or
' removes this issue itself rather than taking a condition from the caller.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class BatchDateShouldBeAfterGLCloseDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal dtGLCloseDate As Date)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "The Batch Date must be after GL Close Date (" & dtGLCloseDate & ").")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchDateShouldBeAfterGLCloseDateIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal dtBatchDate As Date, ByVal BusinessObject As IBusinessObject)
        Dim dtGLCloseDate As Date
        Dim objOrg As API.ApplicationInfo.IApplicationOrganization = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessObject.BusinessContext.OrgId)
        dtGLCloseDate = objOrg.GLCloseDate
        ' The comparison is inclusive: a batch dated exactly on the close date is still rejected,
        ' and only a later date clears the issue.
        If dtBatchDate <= dtGLCloseDate Then
            BusinessObject.ValidationIssues.Add(New BatchDateShouldBeAfterGLCloseDateIssue(BusinessObject, dtGLCloseDate))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
