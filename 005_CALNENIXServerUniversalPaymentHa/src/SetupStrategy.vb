Imports CALNENIX.ExecutionEnvironment
Imports CALNENIX.Messaging.Dispatching
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

''' <summary>
''' This class will be used as a place holder to do the registration of the messages 
''' in TIMS
''' </summary>
''' <remarks></remarks>
Public Class SetupStrategy
    Implements IEnvironmentSetupStrategy
    ''' <summary>
    ''' Registers the message processors with the dispatching strategy.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetUp() Implements IEnvironmentSetupStrategy.SetUp
        ' Register the various type for Processing of Messages
        Dim authoPro As New Authorization()
        ' Each processor is keyed by the full type name of its request, namespace included, so
        ' renaming or moving a request class changes the key the dispatcher finds it under.
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(authoPro, GetType(AuthorizationRequest).FullName())
        ' One instance per request type serves every message of that type, so processors must
        ' keep per-request data local to ProcessSync.
        Dim creditPro As New Credit()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(creditPro, GetType(CreditRequest).FullName())
        Dim offlineSalePro As New ManualAuthorization()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(offlineSalePro, GetType(ManualAuthorizationRequest).FullName())
        Dim settlePro As New Settlement()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(settlePro, GetType(SettlementRequest).FullName())
        Dim voidPro As New VoidAuthorization()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(voidPro, GetType(VoidAuthorizationRequest).FullName())

        ' Register the recurring and reference transactions
        Dim recurringpro As New RecurringBilling()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(recurringpro, GetType(RecurringBillingRequest).FullName())
        Dim referencePro As New ReferenceTransaction()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(referencePro, GetType(ReferenceTransactionRequest).FullName())

        ' Register the Backend Calls for Customer 
        Dim customerProfilePro As New CustomerProfile()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(customerProfilePro, GetType(CustomerProfileRequest).FullName())

        ' Register the Backend Call 
        Dim inquirePro As New Inquire()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(inquirePro, GetType(InquireRequest).FullName())

        ' Register the eCheck processing
        Dim eCheckProcessingpro As New eCheckTransaction()
        ' The eCheck processor is keyed only by eCheckAuthorizationRequest, so no other eCheck
        ' request type is dispatched to it.
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(eCheckProcessingpro, GetType(eCheckAuthorizationRequest).FullName())

        ' Register the account verification
        Dim accountverificationPro As New AccountVerification()
        DictionaryBasedMessageDispatchingStrategy.Instance.Associate(accountverificationPro, GetType(AccountVerificationRequest).FullName())

    End Sub
End Class
