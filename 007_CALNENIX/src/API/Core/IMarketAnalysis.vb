' Market response figures are given as Decimal values: responses, total orders, total amount, list
' cost and list effectiveness. They are read-only here, so Fill is the only member of this
' interface that can set them. Fill narrows by customer class and status, record type, subsystem,
' list and market codes, and a date range.
#Region " Imports "

Imports System.ComponentModel

#End Region

Namespace API.Core

    <Bindable(True)> _
    <ListBindable(True)> _
Public Interface IMarketAnalysis

#Region " Properties "
        ReadOnly Property Responses() As Decimal
        ReadOnly Property TotalOrders() As Decimal
        ReadOnly Property TotalAmount() As Decimal
        ReadOnly Property ListCost() As Decimal
        ReadOnly Property ListEffectiveness() As Decimal

#End Region

#Region " Methods "

        Sub Fill(ByVal CustomerClass As String,
                 ByVal CustomerStatus As String,
                 ByVal RecordType As String,
                 ByVal Subsystem As String,
                 ByVal ListCode As String,
                 ByVal MarketCode As String,
                 ByVal FromDate As Date,
                 ByVal ToDate As Date)
        ReadOnly Property BusinessContext() As BusinessContext
#End Region

    End Interface

End Namespace
