' Defines an error-severity validation issue for a distribution amount that differs from the
' receipt amount. Assert takes a condition the caller computes, adds the issue when it is true and
' otherwise removes the issue by the Guid-and-type key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace LockBoxInfo

<Serializable()>
Public Class InvalidBaseAmountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Distribution amount is not equal to receipt amount.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBaseAmountIssue).FullName)
    End Function
    ''' <summary>
    ''' The caller passes the test result, so a false expression clears any issue left from an
    ''' earlier check.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidBaseAmountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
