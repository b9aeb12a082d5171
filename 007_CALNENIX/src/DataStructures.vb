' Plain serializable data holders for product pricing. YourPriceItem's constructors take nullable
' database columns as Object and turn DBNull into fixed defaults, so callers can pass row values
' straight through.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System

''' <summary>
''' Pairs one product id with the list of keys related to it; both fields are public and set by the
''' caller.
''' </summary>
<Serializable()> Public Class RelatedProductKeysContainer
    Public ProductId As Long
    Public RelatedProductKeys As List(Of String)

End Class

''' <summary>
''' Holds information about Rate Structure, Schedule Id, CurrencyCode, Price in BaseCurrency 
''' (or Other Currency), and states if this is a Default Price for the Product
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class YourPriceItem
    Public ProductId As Long
    Public Price As Decimal
    Public PriceInBaseCurrency As Decimal
    Public RateStructure As String
    Public RateStructureDescr As String
    Public RateCode As String
    Public RateCodeDescr As String
    Public RateCodeSortOrder As Integer
    Public CurrencyCode As String
    Public ScheduleId As String
    Public MaxBadges As Integer
    Public IsDefault As Boolean
    Public ComparisonPrice As Decimal
    Public PriceEndDate As Date
    Public NoOfUnit As Integer
    Public PaymentFrequency As String

    ''' <summary>
    ''' The Integer productId widens into the Long field. This overload leaves NoOfUnit at 0 and
    ''' PaymentFrequency at Nothing.
    ''' </summary>
    Public Sub New(ByVal productId As Integer, price As Decimal, rs As String, rc As String, rcdescr As String, cc As String, _
                   scheduleId As Object, maxBadges As Object, isDefault As String, priceInBaseCurrency As Decimal, comparisonPrice As Decimal, _
                   priceEndDate As Date, rsDesc As String, sortOrder As Object)

        Me.ProductId = productId
        Me.Price = price
        Me.RateStructure = rs
        Me.RateCode = rc
        Me.RateCodeDescr = rcdescr
        Me.CurrencyCode = cc

        'maxBadges can be any db value; so dont make it integer; example NULL
        If scheduleId Is DBNull.Value Then
            Me.ScheduleId = String.Empty
        Else
            Me.ScheduleId = scheduleId.ToString
        End If

        ' A missing badge limit becomes 0; any other value goes through a runtime Integer
        ' conversion, so a boxed Short 5 gives 5, while a value that is not numeric throws
        ' InvalidCastException.
        If maxBadges Is DBNull.Value Then
            Me.MaxBadges = 0
        Else
            Me.MaxBadges = CType(maxBadges, Integer)
        End If

        Me.PriceInBaseCurrency = priceInBaseCurrency
        ' Only the exact string "Y" marks the default price; "N", an empty string or Nothing all
        ' give False.
        Me.IsDefault = (isDefault = "Y")
        Me.ComparisonPrice = comparisonPrice
        Me.PriceEndDate = priceEndDate
        Me.RateStructureDescr = rsDesc
        ' A null sort order becomes -1, which keeps it apart from any real order of 0 or more; for
        ' example, DBNull gives -1 and a boxed 3 gives 3.
        Me.RateCodeSortOrder = If(sortOrder Is DBNull.Value, -1, CType(sortOrder, Integer))
    End Sub

    ''' <summary>
    ''' Same mapping as the shorter overload, plus unit count and payment frequency;
    ''' PaymentFrequency is stored as given, with no DBNull check.
    ''' </summary>
    Public Sub New(ByVal productId As Integer, price As Decimal, rs As String, rc As String, rcdescr As String, cc As String, _
                  scheduleId As Object, maxBadges As Object, isDefault As String, priceInBaseCurrency As Decimal, comparisonPrice As Decimal, _
                  priceEndDate As Date, rsDesc As String, sortOrder As Object, noOfUnit As Object, paymentFrequency As String)

        Me.ProductId = productId
        Me.Price = price
        Me.RateStructure = rs
        Me.RateCode = rc
        Me.RateCodeDescr = rcdescr
        Me.CurrencyCode = cc

        'maxBadges can be any db value; so dont make it integer; example NULL
        If scheduleId Is DBNull.Value Then
            Me.ScheduleId = String.Empty
        Else
            Me.ScheduleId = scheduleId.ToString
        End If

        If maxBadges Is DBNull.Value Then
            Me.MaxBadges = 0
        Else
            Me.MaxBadges = CType(maxBadges, Integer)
        End If

        Me.PriceInBaseCurrency = priceInBaseCurrency
        Me.IsDefault = (isDefault = "Y")
        Me.ComparisonPrice = comparisonPrice
        Me.PriceEndDate = priceEndDate
        Me.RateStructureDescr = rsDesc
        Me.RateCodeSortOrder = If(sortOrder Is DBNull.Value, -1, CType(sortOrder, Integer))
        ' As with sort order, a null unit count is stored as -1, not 0.
        Me.NoOfUnit = If(noOfUnit Is DBNull.Value, -1, CType(noOfUnit, Integer))
        Me.PaymentFrequency = paymentFrequency
    End Sub
End Class 'end class YourPriceItem
