' Provides an Information issue saying the user lacks permission for a code. Assert adds it to, or
' removes it from, a business object's issues depending on a condition.
Imports System
Imports CALNENIX.Common

Namespace API.Core.Validation


    <System.Serializable()> _
    Public Class PermissionIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "You do not have permissions to access this code.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Matches IssueBase.Key for an issue built with an empty additional key, which is how
            ' the constructor builds it, so Remove finds the entry Assert added.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PermissionIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If (Expression = True) Then
                BusinessObject.ValidationIssues.Add(New PermissionIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class




End Namespace
