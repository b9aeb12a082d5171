' Flags an invalid fiscal year on a business object with a fixed error message. Assert is the
' entry point. A true condition from the caller appends a new issue to the object's
' ValidationIssues. A false one removes the issue whose key GetKey builds from the object's Guid
' and this type's full name.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Fiscal Year."
''' </summary>    
<Serializable()> _
Public Class InvalidFiscalYearIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Fiscal Year.")
    End Sub

    ''' <summary>
    ''' Builds "{Guid}:{type full name}:", for example
    ''' "g:CALNENIX.API.Base.FundRaisingInfo.InvalidFiscalYearIssue:" for Guid g.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidFiscalYearIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFiscalYearIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Nothing happens when the object is null, so no issue is added or removed.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFiscalYearIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
