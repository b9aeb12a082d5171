' Raises an error when a tribute description is entered while the tribute type is blank, and
' clears it once the caller's condition no longer holds. Assert adds or removes the issue by the
' Guid-and-type key.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

    ''' <summary>
    ''' "Can not enter Tribute Description as Tribute Type is blank."
    ''' </summary>    
    <Serializable()> _
    Public Class InvalidInTributeToDescriptionIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Can not enter Tribute Description as Tribute Type is blank.")
        End Sub

        ''' <summary>
        ''' Unlike the other issue types here, this reads BusinessObject.Guid with no null check, so
        ''' callers must pass a non-null object. Assert only calls it after confirming one.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidInTributeToDescriptionIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidInTributeToDescriptionIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub
    End Class

End Namespace
