' Defines an information-level notice stating that a product must be inventoried, unexpired and
' individual before it can be received, transferred or adjusted. Assert adds the notice only if
' nothing is stored yet under the GetKey key, and removes it when the expression is false. Callers
' therefore pass "product is not valid for this transaction" as the expression.
Namespace InventoriedProductInfo
    <Serializable()> Public Class ValidProductForTransactionInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Product must be inventoried, unexpired and individual to receive, transfer or adjust", _
                New String() {})

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(ValidProductForTransactionInfo).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' Checking Item first means repeated true assertions leave a single notice on the
                ' object.
                If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New ValidProductForTransactionInfo(BusinessObject))
                End If
            Else
                ' A false expression clears the notice under this object's key.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
