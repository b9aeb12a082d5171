Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Invalid Batch Date Issue.
    ''' </summary>
    <Serializable()> Public Class InvalidBatchDateIssue
        Inherits Core.Validation.IssueBase


        ''' <summary>
        ''' Creates a Invalid Batch Date Issue issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ErrorMessage As String)
            MyBase.New(BusinessObject)

            Me.Severity = Core.Validation.IssueSeverityEnum.Error
            Me.Caption = "Invalid Batch Date Issue"

            ' A Nothing or empty ErrorMessage falls back to the fixed default text.
            If ErrorMessage IsNot Nothing AndAlso ErrorMessage <> "" Then
                Me.Message = ErrorMessage
            Else
                Me.Message = "Invalid Batch Date Issue.)"
            End If
            Me.ResponseRequired = True
        End Sub

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal ErrorMessage As String)

            ' A Nothing business object is ignored: no issue is added or removed.
            If BusinessObject IsNot Nothing Then

                ' Need to change these issues prior to validation phase
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidBatchDateIssue(BusinessObject, ErrorMessage))
                Else
                    ' Removal is guarded by Contains, so clearing an issue that was never raised
                    ' is skipped.
                    Dim key As String = GetKey(BusinessObject)
                    If BusinessObject.ValidationIssues.Contains(key) Then
                        BusinessObject.ValidationIssues.Remove(key)
                    End If
                End If

            End If
        End Sub
        ''' <summary>
        ''' BusinessObject.Guid is read without a Nothing check, so callers must pass a real object.
        ''' Assert only calls this after its own check.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBatchDateIssue).FullName)
        End Function

    End Class
End Namespace
