Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Invalid Bank account end date Issue.
    ''' </summary>
    <Serializable()> Public Class InvalidBankAccountEndDateIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a Invalid Bank account end date Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Error
            Me.ResponseRequired = False

            Me.Caption = "Invalid bank account end date issue"

            ' The message covers both bounds: an end date before the begin date, or after the
            ' current date. The caller makes the check and passes the result as Expression.
            Me.Message = "End Date cannot be less than Begin date and greater than current date."
        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:". Both Assert branches look it up.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBankAccountEndDateIssue).FullName)
        End Function
        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            ' Contains is checked before adding, so repeated True asserts never add a second issue
            ' under the same key.
            If Expression Then
                If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                    ' Need to change these issues prior to validation phase
                    BusinessObject.ValidationIssues.Add(New InvalidBankAccountEndDateIssue(BusinessObject))
                End If
            Else
                ' Need to change these issues prior to validation phase
                Dim ky As String = GetKey(BusinessObject)
                ' Clearing an issue that is not present is skipped.
                If BusinessObject.ValidationIssues.Contains(ky) Then
                    BusinessObject.ValidationIssues.Remove(ky)
                End If
            End If
        End Sub

    End Class

End Namespace
