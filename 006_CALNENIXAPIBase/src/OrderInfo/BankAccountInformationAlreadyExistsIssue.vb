Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of bank account information already exists Issue.
    ''' </summary>
    <Serializable()> Public Class BankAccountInformationAlreadyExistsIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a bank account information already exists issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)

            ' The second argument is empty; PropertyCannotChangeIssue passes a property name in
            ' this slot. Severity is Error, with a fixed message that the bill customer already
            ' has the account.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Bill customer already has this account.")

        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:". Assert removes by it.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BankAccountInformationAlreadyExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            ' True adds and False removes by key. There is no Nothing check, so BusinessObject
            ' must be set.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New BankAccountInformationAlreadyExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
