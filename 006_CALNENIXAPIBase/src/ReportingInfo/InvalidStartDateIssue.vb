' Defines an error-level validation issue for a bad start date. It carries one of two messages,
' chosen by the caller's error number, and is raised or cleared through the shared Assert.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

    ''' <summary>
    ''' start date is less than current date 
    ''' </summary>
    <Serializable()> _
    Public Class InvalidStartDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, Optional ByVal strMsg As String = "")
            MyBase.new(BusinessObject, _
                        "", _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        strMsg)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                BusinessObject.Guid, _
                                GetType(InvalidStartDateIssue).FullName)
        End Function

        ''' <summary>
        ''' ErrorNo picks the text. The default 0 reports a start before the current date; any other
        ''' value, e.g. 1 or -1, reports a start before the end date.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Optional ByVal ErrorNo As Integer = 0)

            If Expression Then

                ' This only shows one issue if the value is not selected.
                If ErrorNo = 0 Then
                    BusinessObject.ValidationIssues.Add(New InvalidStartDateIssue(BusinessObject, "Start Date cannot be less than current date."))
                Else
                    BusinessObject.ValidationIssues.Add(New InvalidStartDateIssue(BusinessObject, "Start Date cannot be less than End Date."))
                End If

            Else
                ' Both messages are stored under the one GetKey string, so False clears whichever
                ' of them was added.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
