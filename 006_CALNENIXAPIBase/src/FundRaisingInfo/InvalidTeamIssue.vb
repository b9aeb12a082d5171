' Flags an invalid team on a business object with a fixed error message. The caller validates the
' team and hands the result to Assert. Assert adds a fresh issue when the result is true and
' removes the one found under GetKey's Guid-and-type key when it is false. A null object is
' ignored.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Team."
''' </summary> 
<Serializable()> _
Public Class InvalidTeamIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Team.")
    End Sub

    ''' <summary>
    ''' Example key for Guid g: "g:CALNENIX.API.Base.FundRaisingInfo.InvalidTeamIssue:". No team value
    ''' is part of it.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidTeamIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTeamIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Calling again with False after the team is corrected clears the error.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidTeamIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
