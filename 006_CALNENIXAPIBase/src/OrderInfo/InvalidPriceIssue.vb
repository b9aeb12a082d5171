Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Invalid Price Issue.
    ''' </summary>
    <Serializable()> Public Class InvalidPriceIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Creates a Invalid Price Issue issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)

            ' Warning severity with ResponseRequired False. It only informs about $0 lines that
            ' allow direct price update.
            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid Price Issue"
            Me.Message = "One or more order lines to be created contain products with a price of $0 that have been defined to allow direct price update. If you don’t want an active order line to be created with a price of $0, please enter a price for the order line(s)."
        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:" with a trailing colon. Assert removes the issue by
        ''' this exact key.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPriceIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            ' There is no Nothing check, so BusinessObject must be set on both branches. True
            ' always adds, and False removes only when the key is present.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New InvalidPriceIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
    End Class
End Namespace
