' Both ICustomerOptIns operations in this part of the class, creating opt-ins from an unsubscribed
' options list and reading a customer's default communication method, throw
' NotImplementedException with a message that points callers to the base layer.
Imports CALNENIX.API.Core


Namespace CustomerInfo

    Partial Public Class CustomerOptIns


        ''' <summary>
        ''' Overridable, so a subclass can replace it. Calling this version fails at once, whatever
        ''' list is passed.
        ''' </summary>
        Public Overridable Function CreateCustomerOptIn(ByVal oUnsubscribedOptionsList As CALNENIX.API.Core.IUnSubscribedOptionsList) As Boolean Implements API.CustomerInfo.ICustomerOptIns.CreateCustomerOptIn

            Throw New NotImplementedException(" CreateCustomerOptIn is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        Public Overridable Function GetDefaultCommunicationMethodForCustomer(ByVal MasterCustomerId As String, ByVal SubCustomerID As Integer) As String Implements API.CustomerInfo.ICustomerOptIns.GetDefaultCommunicationMethodForCustomer
            Throw New NotImplementedException(" GetDefaultCommunicationMethodForCustomer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


    End Class

End Namespace
