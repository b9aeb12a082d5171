' Reports an invalid begin or end date as an error on a business object, covering both dates with
' one type and key. Assert adds the issue when the caller's condition is true and removes it by
' key when the condition is false.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Begin or End Date."
''' </summary>    
<Serializable()> _
Public Class InvalidStartDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Begin or End Date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidStartDateIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStartDateIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Checks of the two dates must be combined into one Expression, since a false result removes
    ''' the issue whichever date raised it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStartDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
