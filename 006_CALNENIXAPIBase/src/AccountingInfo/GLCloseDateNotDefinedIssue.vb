' Reports that the organization has no general ledger close date, which blocks creating or posting
' batches. It can attach to a single business object or to a whole collection; IsValid checks the
' cached organization for the object's or collection's OrgId, adds or removes the issue
' accordingly, and also returns the result so callers can stop early.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class GLCloseDateNotDefinedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
        ' The collection is not passed to the base, so this issue carries no object and no Guid.
        MyBase.New(Nothing, String.Empty, IssueSeverityEnum.Error, Nothing, False, "GL Close Date is not defined for the Organization. Cannot create/post batch")
    End Sub

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "GL Close Date is not defined for the Organization. Cannot create/post batch")
    End Sub

    ''' <summary>
    ''' There is no Guid here, so the key is ":&lt;type full name&gt;:&lt;message&gt;", as
    ''' IssueBase keys an issue with no object, and one issue covers the whole collection.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
        ' A throwaway instance is built only to read its Key, so the lookup matches whatever key
        ' the base gave the collection-level issue.
        Return New GLCloseDateNotDefinedIssue(BusinessObjectCollection).Key
    End Function

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(GLCloseDateNotDefinedIssue).FullName)
    End Function

    Public Shared Function IsValid(ByVal BusinessObject As IBusinessObject) As Boolean
        If IsGLCloseDateDefined(BusinessObject.BusinessContext.OrgId) Then
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            Return True
        Else
            BusinessObject.ValidationIssues.Add(New GLCloseDateNotDefinedIssue(BusinessObject))
            Return False
        End If
    End Function

    Public Shared Function IsValid(ByVal BusinessObjectCollection As IBusinessObjectCollection) As Boolean
        If IsGLCloseDateDefined(BusinessObjectCollection.BusinessContext.OrgId) Then
            BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            Return True
        Else
            BusinessObjectCollection.ValidationIssues.Add(New GLCloseDateNotDefinedIssue(BusinessObjectCollection))
            Return False
        End If
    End Function

    Private Shared Function IsGLCloseDateDefined(ByVal OrgId As String) As Boolean
        Dim objOrg As API.ApplicationInfo.IApplicationOrganization = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrgId)
        ' GLCloseDate is a Date, a value type that cannot hold a missing value, so the raw
        ' gl_close_date column is tested for DBNull instead; this needs the cached organization to
        ' also be an IBusinessObject.
        If CType(objOrg, IBusinessObject).SourceRow.IsNull("gl_close_date") Then
            Return False
        Else
            Return True
        End If

    End Function
End Class
End Namespace
