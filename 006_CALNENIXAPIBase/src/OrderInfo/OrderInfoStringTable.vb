Namespace OrderInfo

    ''' <summary>
    ''' Message formats of the order issues.
    ''' </summary>
    Public NotInheritable Class OrderInfoStringTable

        Private Sub New()
        End Sub

        ''' <summary>
        ''' {0} is a line break, {1} the names of the customers who are not members.
        ''' </summary>
        Public Const MsgInvalidCustomerPurchaseMemberOnlyProduct As String = "Member-only products can be purchased by members only. These customers are not members:{0}{1}"

    End Class

End Namespace
