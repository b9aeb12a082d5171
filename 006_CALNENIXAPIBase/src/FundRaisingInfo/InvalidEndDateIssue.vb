' Records an invalid end date as an error issue on a business object. The date logic lives with
' the caller. Assert only adds the issue when told the date is invalid, and removes any earlier
' one, found by GetKey, when told it is not.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid End Date."
''' </summary>    
<Serializable()> _
Public Class InvalidEndDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid End Date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidEndDateIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Passing Nothing as the object makes the call a no-op.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
