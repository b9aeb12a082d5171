' Flags an error when a total point value has gone negative. The caller evaluates the condition,
' and Assert adds a new issue when it is true; when it is false, Assert removes the entry whose
' key is the object's Guid followed by this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class IncorrectTotalPointIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                       IssueSeverityEnum.Error, , , "Total Points cannot be negative.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(IncorrectTotalPointIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            ' With total < 0 passed as the expression, a total of -5 raises the issue, and a total
            ' of 0 or 10 clears it.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New IncorrectTotalPointIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
