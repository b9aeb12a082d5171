' Finds this currency's exchange rate against a given currency that applies on a given date; when
' no date is passed, the server's current time is used.
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Data
Imports CALNENIX.API.Core

Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationCurrency
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationCurrency

#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Methods"

  Public Overrides Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String) As IApplicationExchangeRate
    Return GetCurrentExchangeRate(ReferenceCurrencyCode, App.ServerDateTime)
  End Function
  ''' <summary>
  ''' Walks ExchangeRates in collection order and returns the first rate whose CurrencyCodeString
  ''' matches and that IsExchangeRateCurrent reports as current on ReferenceDate. When rate periods
  ''' overlap, the earlier entry wins. Returns Nothing when no rate matches.
  ''' </summary>
  Public Overrides Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String, ByVal ReferenceDate As Date) As IApplicationExchangeRate
    For Each ER As IApplicationExchangeRate In ExchangeRates

      If ER.CurrencyCodeString = ReferenceCurrencyCode AndAlso ER.IsExchangeRateCurrent(ReferenceDate) Then
        Return ER
      End If
    Next
    Return Nothing
  End Function

#End Region

End Class

End Namespace
