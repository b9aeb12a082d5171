' Declares a read-only purchase analysis of advertising orders. It holds three single
' insertion-order snapshots (first, last and largest), year-to-date and lifetime totals, and
' totals by advertising kind. Container links an analysis to its IPurchaseAnalysisList, and
' NotifyPropertyChanged lets a caller announce a changed property by name.
Imports System.ComponentModel

Namespace API.Core


<Bindable(True), ListBindable(True)>
Public Interface IPurchaseAnalysis
    Property Container() As IPurchaseAnalysisList
    Sub NotifyPropertyChanged(ByVal propertyName As String)
    ''' <summary>
    ''' The First, Last and Largest snapshots each record the same six fields in the same order:
    ''' base total amount, order date, ad date, advertising media, product code and currency code.
    ''' </summary>
    ReadOnly Property FirstInsertionOrderBaseTotalAmount As Decimal
    ReadOnly Property FirstInsertionOrderOrderDate As Date
    ReadOnly Property FirstInsertionOrderAdDate As Date
    ReadOnly Property FirstInsertionOrderAdvertisingMedia As String
    ReadOnly Property FirstInsertionOrderProductCode As String
    ReadOnly Property FirstInsertionOrderCurrencyCode As String

    ReadOnly Property LastInsertionOrderBaseTotalAmount As Decimal
    ReadOnly Property LastInsertionOrderOrderDate As Date
    ReadOnly Property LastInsertionOrderAdDate As Date
    ReadOnly Property LastInsertionOrderAdvertisingMedia As String
    ReadOnly Property LastInsertionOrderProductCode As String
    ReadOnly Property LastInsertionOrderCurrencyCode As String

    ReadOnly Property LargestInsertionOrderBaseTotalAmount As Decimal
    ReadOnly Property LargestInsertionOrderOrderDate As Date
    ReadOnly Property LargestInsertionOrderAdDate As Date
    ReadOnly Property LargestInsertionOrderAdvertisingMedia As String
    ReadOnly Property LargestInsertionOrderProductCode As String
    ReadOnly Property LargestInsertionOrderCurrencyCode As String

    ''' <summary>
    ''' The year-to-date and lifetime blocks mirror each other: insertion and surcharge subtotals, a
    ''' combined purchase total, an insertion order count as Integer and earned pages as Decimal.
    ''' </summary>
    ReadOnly Property YearToDateSubtotalInsertionPurchases() As Decimal
    ReadOnly Property YearToDateSubtotalSurchargeFees() As Decimal
    ReadOnly Property YearToDateTotalAdvertisingPurchases() As Decimal
    ReadOnly Property YearToDateTotalNumberOfInsertionOrder() As Integer
    ReadOnly Property YearToDateTotalEarnedPages() As Decimal

    ReadOnly Property LifetimeSubtotalInsertionPurchases() As Decimal
    ReadOnly Property LifetimeSubtotalSurchargeFees() As Decimal
    ReadOnly Property LifetimeTotalAdvertisingPurchases() As Decimal
    ReadOnly Property LifetimeTotalNumberOfInsertionOrder() As Integer
    ReadOnly Property LifetimeTotalEarnedPages() As Decimal

    ''' <summary>
    ''' Purchase totals split across four advertising kinds: print display, classified, web and
    ''' sponsorship.
    ''' </summary>
    ReadOnly Property TotalPrintDisplayAdPurchases() As Decimal
    ReadOnly Property TotalClassifiedAdPurchases() As Decimal
    ReadOnly Property TotalWebAdPurchases() As Decimal
    ReadOnly Property TotalSponsorshipPurchases() As Decimal

End Interface
End Namespace
