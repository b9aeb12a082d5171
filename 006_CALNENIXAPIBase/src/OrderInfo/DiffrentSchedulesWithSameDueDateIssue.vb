' Raises or clears a blocking error on a business object when two schedules share one due date.
' Assert adds a new issue for a true expression and removes the one stored under GetKey for a
' false one. The key joins the object's Guid and this type's full name, so both calls reach the
' same entry. A null object makes Assert do nothing and makes GetKey return an empty string.
Namespace OrderInfo



    <Serializable()> Public Class DiffrentSchedulesWithSameDueDateIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates the Payment Schedule due date issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = Core.Validation.IssueSeverityEnum.Error

            Me.ResponseRequired = True
            Me.Caption = "Different Schedules With Same Due Date Issue"
            Me.Message = "Each schedule must have different due date."
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)

            ' A null object is skipped, so neither the add nor the remove runs.
            If BusinessObject IsNot Nothing Then

                ' Need to change these issues prior to validation phase
                With BusinessObject.ValidationIssues

                    If Expression Then
                        .Add(New DiffrentSchedulesWithSameDueDateIssue(BusinessObject))
                    Else
                        .Remove(GetKey(BusinessObject))
                    End If

                End With

            End If
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.BusinessObject) As String

            If BusinessObject IsNot Nothing Then
                ' For an object with Guid g the key is "g:" followed by this type's full name and
                ' a trailing colon.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DiffrentSchedulesWithSameDueDateIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function


    End Class




End Namespace
