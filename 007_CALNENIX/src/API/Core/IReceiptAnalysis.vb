Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReceiptAnalysis

    Property ReceiptNumber As String
    Property ReceiptDate As DateTime
    ''' <summary>
    ''' The type and status are each held both as ICode and as a String. Both are writable, so they
    ''' can be set to differing values.
    ''' </summary>
    Property ReceiptTypeCode As ICode
    'Add PromS-1856 Receipt Type and Status Code are now showing as blank in Receipt Analysis report
    Property ReceiptTypeCodeString As String
    Property ReceiptStatusCode As ICode
    Property ReceiptStatusCodeString As String
    Property Comments As String
    Property CurrencyCode As String
    Property BaseAmount As Decimal
    Property ActualAmount As Decimal
    Property ReceiptOrderlineInfo() As IBusinessObjectCollection   'List of OrderNo for change
    ''' <summary>
    ''' CreditCardFlag and PayPalFlag are independent Booleans; the types allow both to be true at
    ''' once.
    ''' </summary>
    Property CreditCardFlag As Boolean
    Property Container() As IReceiptAnalysisList
    Property PayPalFlag As Boolean

End Interface
End Namespace
