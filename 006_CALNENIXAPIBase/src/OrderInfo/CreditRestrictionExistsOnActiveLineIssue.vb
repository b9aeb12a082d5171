' Blocking error for a bill-to customer whose active credit line carries credit-limit
' restrictions; a response is required. Assert adds or removes it by the GetKey string and ignores
' a Nothing object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    ''' <summary>
    ''' If some BillCustomers have Credit restrictions on active line of credit.
    ''' </summary>
    <Serializable()> Public Class CreditRestrictionExistsOnActiveLineIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ResponseRequired = True
            Caption = "Credit Limit Issue"
            Message = "Credit limit restrictions exists for this Bill-Customer. This action cannot be performed. Payment needs " & _
             "to be made or credit limit needs to be increased."
        End Sub

#Region " Public Shared Methods "

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' A Nothing object skips both adding and removing.
            If BusinessObject IsNot Nothing Then
                ' With lets Add and Remove act on the same collection, fetched once.
                With BusinessObject.ValidationIssues
                    If Expression Then
                        .Add(New CreditRestrictionExistsOnActiveLineIssue(BusinessObject))
                    Else
                        .Remove(GetKey(BusinessObject))
                    End If
                End With
            End If
        End Sub

        ''' <summary>
        ''' GetKey accepts the concrete BusinessObject type, and Assert hands it the interface
        ''' reference it received.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditRestrictionExistsOnActiveLineIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

#End Region

    End Class
End Namespace
