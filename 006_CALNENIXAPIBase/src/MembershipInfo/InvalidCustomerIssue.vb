' Builds a warning-level validation issue, needing no user response, which says a customer and
' sub-customer pair is not valid in a given context. GetKey builds the key used to look the issue
' up by business object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Common


Namespace MembershipInfo

    <Serializable()>
    Public Class InvalidCustomerIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region "Constructor"
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal CustomerId As String, ByVal SubCustomerId As Integer, ByVal ContextCustomer As String)
            MyBase.New(BusinessObject)
            Me.Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid Customer Issue"
            ' The two ids are joined with a pipe, so CustomerId "100" and SubCustomerId 0 appear
            ' as "100|0" in the message.
            Me.Message = "Customer " & CustomerId & "|" & SubCustomerId & " is not a valid  " & ContextCustomer
        End Sub
#End Region

#Region "Methods"


        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' The key is "{Guid}:{type full name}:" and holds no customer values, so issues for
            ' different customers on one object share a key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName)
        End Function




#End Region


    End Class
End Namespace
