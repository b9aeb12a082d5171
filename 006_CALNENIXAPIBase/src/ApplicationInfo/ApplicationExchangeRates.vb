Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Extensions
Imports CALNENIX.Common
Imports System.Runtime.Serialization

Namespace ApplicationInfo
<Serializable()> _
Public Class ApplicationExchangeRates
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationExchangeRates

#Region "Contructor"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)

    End Sub
#End Region

#Region "Methods"
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Dim xrate As IApplicationExchangeRate
        Dim xrates As List(Of IBusinessObject)
        Dim xchRate As IApplicationExchangeRate = Nothing
        Dim isPreviousCurrencyRecord As Boolean
        Dim mightNeedNewEndDate As Boolean

        ' Taken before the base removal, while the index still refers to the record being removed.
        xrate = Me(index)

        ' order list so we can loop through and check if there is an xrate with the same currency and date
        xrates = SortCollection()

        'If the object is the only one with its currency code, allow to remove it
        isPreviousCurrencyRecord = True
        mightNeedNewEndDate = False
        ' With one record or none there is no neighbour to adjust, so the record is removed
        ' directly.
        If xrates IsNot Nothing AndAlso xrates.Count > 1 Then
            ' Loop through currency code records
            For i As Integer = 0 To xrates.Count - 1
                xchRate = xrates.Item(i)
                If xchRate IsNot Nothing Then
                    With xchRate
                        isPreviousCurrencyRecord = StringsEqual(xrate.CurrencyCodeString, .CurrencyCodeString) AndAlso StringsEqual(xrate.BaseCurrencyCode, .BaseCurrencyCode)

                        ' In the sorted list the next record of the same currency pair is the next
                        ' older one. Once the loop has passed the removed record's date, a
                        ' different pair means nothing needs changing.
                        If mightNeedNewEndDate AndAlso (Not isPreviousCurrencyRecord) Then ' Next record has a different currency, nothing to change
                            Exit For
                        End If
                        ' Only the first following record of the same pair has its EndDate
                        ' cleared. When validation runs, CalculateEndDates sets it again if a
                        ' newer record of that pair remains.
                        If mightNeedNewEndDate Then ' Next record of the same currency, clear its end date
                            Schema("EndDate").IsReadOnly.OnUpdate = False
                            xchRate.SetNull("EndDate")
                            Schema("EndDate").IsReadOnly.OnUpdate = True
                            Exit For
                        End If
                        If isPreviousCurrencyRecord Then
                            ' Set when a same-pair record with the removed record's date is
                            ' reached, which includes the removed record itself. The date is
                            ' compared with its time part.
                            mightNeedNewEndDate = (xrate.XrateDate = .XrateDate)
                        End If
                    End With ' xchrate
                End If
            Next  '  each ApplicationExchangeRate in list
        End If

        '==========================================================================
        ' Remove the item from the collection and mark it for deletion
        '==========================================================================
        MyBase.RemoveItem(index)

    End Sub  'RemoveItem


    Protected Overrides Function Validate() As Boolean
        MyBase.Validate()
        ' End dates are recalculated on every validation, after the base checks.
        CalculateEndDates()
        Return Me.IsValid
    End Function 'Validate

    Private Sub CalculateEndDates()
        Dim haveSameCurrencyRecord As Boolean = False ' there may be several records for the same currency
        Dim issueAdded As Boolean
        Dim xrates As List(Of IBusinessObject)
        Dim currXrate As IApplicationExchangeRate
        Dim prevCurrencyCode As String = ""
        Dim prevBaseCurrencyCode As String = ""
        Dim prevStartDate As Date = Date.MinValue
        Dim haveSameDateRecord As Boolean = False

        issueAdded = False
        ' order list so we can loop through and check if there is an xrate with the same currency
        xrates = SortCollection()
        ' A single record is never given an end date.
        If xrates.Count > 1 Then
            ' Loop through currency code records 
            For i As Integer = 0 To xrates.Count - 1
                currXrate = xrates.Item(i)
                If currXrate IsNot Nothing Then
                    With currXrate
                        haveSameCurrencyRecord = StringsEqual(prevCurrencyCode, .CurrencyCodeString) AndAlso StringsEqual(prevBaseCurrencyCode, .BaseCurrencyCode)
                        ' Two records of the same pair on the same calendar day raise
                        ' XRateDateIssue. The sub then exits, so later records keep their old end
                        ' dates and issue state until the duplicate is resolved.
                        haveSameDateRecord = haveSameCurrencyRecord AndAlso (prevStartDate.Date = .XrateDate.Date)
                        ' XrateDateIssue (boolean expression, object to be saved, rate)
                        XRateDateIssue.Assert(haveSameDateRecord, currXrate, currXrate.XrateDate.ToShortDateString)
                        If haveSameDateRecord Then
                            Exit Sub
                        End If
                        ' Records arrive newest first, so each older record of a pair ends the day
                        ' before the next newer one starts. Example: rates dated the 10th and the
                        ' 1st of a month give the 1st an EndDate of the 9th. The newest record's
                        ' EndDate is not set here.
                        If haveSameCurrencyRecord Then
                            ' EndDate is read-only in the schema. The flags are lifted only around
                            ' this assignment and restored right after.
                            Schema("EndDate").IsReadOnly.OnInsert = False
                            Schema("EndDate").IsReadOnly.OnUpdate = False
                            currXrate.EndDate = prevStartDate.AddDays(-1) ' Minus one day
                            Schema("EndDate").IsReadOnly.OnUpdate = True
                            Schema("EndDate").IsReadOnly.OnInsert = True
                        End If
                        prevCurrencyCode = .CurrencyCodeString
                        prevBaseCurrencyCode = .BaseCurrencyCode
                        prevStartDate = .XrateDate
                    End With 'currXrate
                End If
            Next  '  each ApplicationExchangeRate in list
        End If

    End Sub


    ''' <summary>
    ''' Sort the collection  
    ''' </summary>
    Private Function SortCollection() As List(Of IBusinessObject)

        ' VB array bounds are inclusive, so SortList(2) holds the three sort keys at 0 to 2.
        Dim SortList(2) As ISortPropertyInfo

        ' Sorting descending by base currency, then currency, then date puts each currency pair
        ' together with the newest rate first. Both RemoveItem and CalculateEndDates depend on
        ' that order.
        SortList(0) = New SortPropertyInfo("BaseCurrencyCode", Enumerations.SortDirection.Descending)
        SortList(1) = New SortPropertyInfo("CurrencyCode", Enumerations.SortDirection.Descending)
        SortList(2) = New SortPropertyInfo("XrateDate", Enumerations.SortDirection.Descending)

        Return Me.GetSortedList(SortList)
    End Function

#End Region

End Class  'ApplicationExchangeRates 
End Namespace
