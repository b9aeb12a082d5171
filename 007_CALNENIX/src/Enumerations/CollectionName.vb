Namespace Enumerations
  ''' <summary>
  ''' Collection type names passed with a NamespaceEnum to Global.GetCollection, which takes the name
  ''' as a string.
  ''' </summary>
  Public NotInheritable Class CollectionName
    Public Const ARReceipts As String = "ARReceipts"
    Public Const ApplicationOrganizationUnits As String = "ApplicationOrganizationUnits"
    Public Const CreditCardLevel2InfoList As String = "CreditCardLevel2InfoList"
    Public Const CreditCardReqAnswers As String = "CreditCardReqAnswers"
    Public Const Customers As String = "Customers"
    Public Const OrderDetails As String = "OrderDetails"
  End Class
End Namespace
