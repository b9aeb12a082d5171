' Carries an error whose text the caller supplies. Assert checks Contains on the object's
' ValidationIssues before adding or removing, so repeated true calls leave a single entry and
' repeated false calls do nothing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class FreeBadgeIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, _
                       "", _
                      IssueSeverityEnum.Error, , , strMessage)
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(FreeBadgeIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

            If Expression Then
                ' While the issue is present, a later true call with a different strMessage keeps
                ' the first text. The message changes only after a false call clears the entry and
                ' a true call adds it again.
                If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                    BusinessObject.ValidationIssues.Add(New FreeBadgeIssue(BusinessObject, strMessage))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If

        End Sub

    End Class
End Namespace
