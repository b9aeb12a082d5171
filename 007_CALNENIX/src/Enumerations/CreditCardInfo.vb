' Lists the credit card request kinds as fourteen distinct values, 0 through 13, then adds alias
' names that reuse those values instead of adding new ones.
Namespace Enumerations.CreditCardInfo
  ''' <summary>
  ''' Credit card request; CCProcessingInterface.GetRequestTypeString gives the code stored in REQ_TYPE_CODE.
  ''' </summary>
  Public Enum RequestType
    SALE = 0
    PRE_SALE = 1
    PRE_CAPTURE = 2
    PRE_AUTH = 3
    CREDIT = 4
    PRE_CREDIT = 5
    VOID_AUTH = 6
    VOID_CREDIT = 7
    MANUAL = 8
    INQUIRE = 9
    REFERENCE = 10
    ACCT_VERIF = 11
    NEW_CUSTOMER_PROFILE = 12
    UPDATE_CUSTOMER_PROFILE = 13
    ''' <summary>
    ''' Each alias equals a base member, e.g. Refund is 4 like CREDIT, so a comparison or Select
    ''' Case can't tell them apart, and ToString on a shared value may return any of its names.
    ''' </summary>
    AccountVerification = ACCT_VERIF
    AccountVerificationOnExistingProfile = ACCT_VERIF
    AuthOnly = PRE_AUTH
    Cancel = VOID_AUTH
    Charge = PRE_SALE
    Create = NEW_CUSTOMER_PROFILE
    CreateCreditCardProfile = NEW_CUSTOMER_PROFILE
    CreateProfile = NEW_CUSTOMER_PROFILE
    Deferred = PRE_AUTH
    ManualAuth = MANUAL
    PreAuthorization = PRE_AUTH
    Preauthorize = PRE_AUTH
    PreCredit = PRE_CREDIT
    PreCreditReversal = VOID_CREDIT
    PreSale = PRE_SALE
    Profile = NEW_CUSTOMER_PROFILE
    ProfileDelete = UPDATE_CUSTOMER_PROFILE
    Refund = CREDIT
    SettledCharge = SALE
    TerminatePendingTransactions = VOID_AUTH
    Update = UPDATE_CUSTOMER_PROFILE
    UpdateCreditCardProfile = UPDATE_CUSTOMER_PROFILE
    UpdateProfile = UPDATE_CUSTOMER_PROFILE
    Void = VOID_AUTH
    VoidCredit_VenusVoucherReversal = VOID_CREDIT
  End Enum
End Namespace
