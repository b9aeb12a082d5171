Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationExchangeRate
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationExchangeRate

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

#Region "Fileds"

  ''' <summary>
  ''' Nothing for a Date is Date.MinValue, so an open-ended rate shows an empty end date.
  ''' </summary>
  Public Overrides ReadOnly Property EndDateString As String
    Get
      If Me.EndDate.Date <> Nothing Then
        Return Me.EndDate.ToShortDateString
      Else
        Return String.Empty
      End If
    End Get
  End Property

#End Region

#Region "Methods"

  Public Overrides Function IsExchangeRateCurrent() As Boolean
    Return IsExchangeRateCurrent(App.ServerDateTime)
  End Function

  ''' <summary>
  ''' Both bounds are inclusive; the start compares full date-time values, the end compares
  ''' calendar days. An EndDate of Date.MinValue means the rate has no end. The CurrentDate local
  ''' is not used in the check.
  ''' </summary>
  Public Overrides Function IsExchangeRateCurrent(ByVal ReferenceDate As Date) As Boolean
    Dim CurrentDate As Date = App.ServerDateTime.Date
    If ReferenceDate >= Me.XrateDate AndAlso _
       (ReferenceDate.Date <= Me.EndDate.Date OrElse Me.EndDate = Date.MinValue) Then
      Return True
    End If
    Return False

  End Function
#End Region

End Class
End Namespace
