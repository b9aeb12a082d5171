' Keeps a collection of order sales tax definitions consistent. Validate runs the base checks,
' stops if a required property is missing, and otherwise calls ValidateAndUpdateTaxes. That
' routine walks a copy of the taxes sorted newest begin date first within each KeyValue, trims
' each older row's end date to the day before the next-later row of its group begins, and checks
' dates, invoices and postal ranges on added or modified rows. POSTAL rows that pass the
' single-row checks are then compared against the whole collection for overlapping ranges.
' Removing a tax reopens the end date of the row it superseded.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
  ''' <summary>Base/Derived class for OrderSalesTaxes</summary>

  <Serializable()>
  Public Class OrderSalesTaxes
    Inherits Generated.OrderInfo.OrderSalesTaxes

    '''<summary>Deserializing Constructor</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    '''<summary>Serializing Constructor</summary>
    Public Sub New()
      'The base class' constructor automatically gives this newly created collection a set of keys
      'matching its primary key (column names) as listed in the data dictionary
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Basic Validation
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
      MyBase.Validate()

      'Only perform this validation if primary validation succeeded,
      'as evidence that the basic required data structures can be counted on to be in place,
      'so that subsequent validation logic can rely on them (be robust) without having to 
      'worry about checking everything again
      If Me.ValidationIssues.ErrorCount() > 0 Then
        ' If a missing-property issue is found, the function exits without Return, so Validate
        ' yields False and the tax-level checks are skipped; errors of other kinds still let them
        ' run.
        For Each oIssue As IssueBase In Me.ValidationIssues
          If TypeOf oIssue Is BusinessObjectPropertyMissingIssue Then
            'No point in checking if required data objects/ properties are missing or invalid
            Exit Function
          End If
        Next
      End If

      Me.ValidateAndUpdateTaxes()

      Return Me.IsValid
    End Function

    '''<summary>Ensures that driven by calcmethodcode, there are no overlapping postal codes as defined by (Countrycode, Postalhigh, Postallow)</summary>
    Private Function IsPostalCodesOverlap(ByVal oSalesTax As IOrderSalesTax) As Boolean
      ' Returns True and records an InvalidPostalCodeIssue when IsPostalCodeValid finds a
      ' conflicting row; otherwise the function ends without Return and yields False.
      If Not IsPostalCodeValid(oSalesTax.UniqueKey, oSalesTax.CompanyNumberString, oSalesTax.StateCodeString, oSalesTax.TaxCategoryCodeString, oSalesTax.PostalHigh, oSalesTax.PostalLow, oSalesTax.EffectiveBeginDate, oSalesTax.EffectiveEndDate) Then
        ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "Postal code overlaps for " & oSalesTax.PostalLow & " - " & oSalesTax.PostalHigh))
        Return True
      End If
    End Function

    ''' <summary>
    ''' Clears any earlier InvalidPostalCodeIssue under this row's key, then returns False at the
    ''' first failing rule, in this order: both bounds or neither, high format, low format, high not
    ''' below low.
    ''' </summary>
    Private Function PostalCodesValid(ByVal oSalesTax As IOrderSalesTax) As Boolean
      Dim sKey As String = Base.ProductInfo.InvalidPostalCodeIssue.GetKey(oSalesTax)
      If ValidationIssues.Contains(sKey) Then ValidationIssues.Remove(sKey)

      With oSalesTax
        If .PostalHigh.Length > 0 AndAlso .PostalLow.Length = 0 Then
          'Invalid Postal Code Issue
          ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "Postal code range is invalid. Postal Low value  must be entered"))
          Return False
        End If

        If .PostalHigh.Length = 0 AndAlso .PostalLow.Length > 0 Then
          'Invalid Postal Code Issue
          ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "Postal code range is invalid. Postal High value  must be entered"))
          Return False
        End If

        ' With both bounds empty the two checks above pass; a USA code then fails here, while
        ' codes other than USA, CAN and UK pass every format check.
        If Not IsPostalCodeFormatValid(.CountryCodeString, .PostalHigh) Then
          'Invalid Postal Code Issue
          ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "Postal high code entered is not a valid format for " & .CountryCode.Description))
          Return False
        End If

        If Not IsPostalCodeFormatValid(.CountryCodeString, .PostalLow) Then
          'Invalid Postal Code Issue
          ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "Postal low code entered is not a valid format for " & .CountryCode.Description))
          Return False
        End If

        ' Strings are compared character by character, which matches numeric order when both
        ' bounds have the same length, e.g. 10000 to 19999.
        If .PostalHigh < .PostalLow Then
          'Invalid Postal Code Issue
          ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.InvalidPostalCodeIssue(oSalesTax, "IPostal code range is invalid. High value cannot be less than low value."))
          Return False
        End If
      End With

      Return True
    End Function

    ''' <summary>
    ''' Returns True unless CountryCode is exactly USA, CAN or UK and PostalCode fails that
    ''' country's pattern.
    ''' </summary>
    Private Function IsPostalCodeFormatValid(ByVal CountryCode As String, ByVal PostalCode As String) As Boolean
      Dim bRetVal As Boolean = True

      Select Case CountryCode
        Case "USA"
          ' 12345 and 12345-6789 match; 1234 and 123456 do not.
          If Not System.Text.RegularExpressions.Regex.IsMatch(PostalCode, "^\d{5}(-\d{4})?$") Then
            'Invalid Postal Code
            bRetVal = False
          End If

        Case "CAN"
          ' Upper case only, with exactly one space between the two halves; the first letter comes
          ' from a narrower set than the others.
          If Not System.Text.RegularExpressions.Regex.IsMatch(PostalCode, "^[ABCEGHJKLMNPRSTVXY]\d[ABCEGHJKLMNPRSTVWXYZ] \d[ABCEGHJKLMNPRSTVWXYZ]\d$") Then
            'Invalid Postal Code
            bRetVal = False
          End If

        Case "UK"
          If Not System.Text.RegularExpressions.Regex.IsMatch(PostalCode, "^[A-Z]{1,2}\d[A-Z\d]? \d[ABD-HJLNP-UW-Z]{2}$") Then
            'Invalid Postal Code
            bRetVal = False
          End If

      End Select

      Return bRetVal
    End Function

    ''' <summary>
    ''' Returns False on the first other row (different UniqueKey) with the same company number and
    ''' tax category, calc method POSTAL, intersecting effective dates and an intersecting postal
    ''' range. The rows checked come from the whole collection, including ones that were not
    ''' modified.
    ''' </summary>
    Private Function IsPostalCodeValid(ByVal UniqueKey As String, ByVal CompanyNumber As String, ByVal State As String, ByVal Category As String, _
                                   ByVal PostalHigh As String, ByVal PostalLow As String, ByVal BeginDate As Date, ByVal EndDate As Date) As Boolean
      Dim bRetVal As Boolean = True
      Dim mChildOrdSlsTx As IOrderSalesTax
      Dim PostalLowValue As String = PostalLow
      Dim PostalHighValue As String = PostalHigh

      For Each mChildOrdSlsTx In Me
        With mChildOrdSlsTx
          If Not Common.Utilities.StringsEqual(.UniqueKey, UniqueKey) _
            AndAlso Common.Utilities.StringsEqual(.CompanyNumberString, CompanyNumber) _
            AndAlso Common.Utilities.StringsEqual(.TaxCategoryCodeString, Category) _
            AndAlso Common.Utilities.StringsEqual(.CalcMethodCodeString, "POSTAL") Then

            ' A Nothing Date is Date.MinValue. Dates clash when the other row starts on or after
            ' BeginDate while this row has no end, when it starts within BeginDate..EndDate, or
            ' when this row starts inside the other's open or bounded period.
            If (.EffectiveBeginDate >= BeginDate AndAlso EndDate = Nothing) OrElse _
               (.EffectiveBeginDate >= BeginDate AndAlso .EffectiveBeginDate <= EndDate) OrElse _
               (BeginDate >= .EffectiveBeginDate AndAlso (.EffectiveEndDate = Nothing OrElse BeginDate <= .EffectiveEndDate)) Then

              ' For well-formed ranges the four branches together mean other.Low <= PostalHigh and
              ' other.High >= PostalLow; e.g. this 10000-19999 against other 15000-25000 hits the
              ' second branch.
              If .PostalLow >= PostalLowValue AndAlso .PostalHigh <= PostalHighValue Then
                bRetVal = False
                Exit For
              ElseIf .PostalLow >= PostalLowValue AndAlso .PostalLow <= PostalHighValue AndAlso .PostalHigh >= PostalHighValue Then
                bRetVal = False
                Exit For
              ElseIf .PostalLow <= PostalLowValue AndAlso .PostalHigh >= PostalHighValue Then
                bRetVal = False
                Exit For
              ElseIf .PostalLow <= PostalLowValue AndAlso .PostalHigh <= PostalHighValue AndAlso .PostalHigh >= PostalLowValue Then
                bRetVal = False
                Exit For
              End If
            End If
          End If
        End With
      Next

      Return bRetVal
    End Function

    ''' <summary>
    ''' Returns at the first failure, so one pass raises at most one date, invoice or postal issue,
    ''' and later rows go unchecked. With zero or one tax, only the issue cleanup runs.
    ''' </summary>
    Private Sub ValidateAndUpdateTaxes()
      Dim orderSalesTax As OrderSalesTax = Nothing
      Dim bDateOverlap As Boolean = False
      Dim prevCompanyNumber As String = String.Empty
      Dim prevOrgId As String = String.Empty
      Dim prevOrgUnitId As String = String.Empty
      Dim prevCountryCode As String = String.Empty
      Dim prevBeginDate As Date = CDate(Nothing)
      Dim prevEndDate As Date = CDate(Nothing)
      Dim prevTaxCategoryCode As String = String.Empty
      Dim prevCalcMethod As String = String.Empty
      Dim prevStateCode As String = String.Empty
      Dim prevCounty As String = String.Empty
      Dim prevPostalLow As String = String.Empty
      Dim prevPostalHigh As String = String.Empty
      Dim PrevCity As String = String.Empty
      Dim preValidateTaxes As List(Of IOrderSalesTax) = Nothing
      Dim oSortedOrderSalesTaxes As List(Of IOrderSalesTax) = GetSortedTaxList()

      'remove previous errors before re-validating the entire set of taxes
      If ValidationIssues.Count > 0 Then
        ' Walks backwards so that removing an issue does not shift the indexes still to be
        ' visited.
        For i = ValidationIssues.Count - 1 To 0 Step -1
          Dim issue = ValidationIssues(i)
          If TypeOf issue Is InvoicedTransactionsExistsForTaxDefinitionIssue OrElse TypeOf issue Is ProductInfo.InvalidDateIssue OrElse TypeOf issue Is ProductInfo.InvalidPostalCodeIssue Then
            Me.ValidationIssues.Remove(issue)
          End If
        Next
      End If

      If oSortedOrderSalesTaxes.Count > 1 Then
        For i = 0 To oSortedOrderSalesTaxes.Count - 1
          ' bDateOverlap below is True when every org, company, country, category, calc method,
          ' state, county, postal and city value equals the last row that opened a group; on the
          ' first row these are empty strings.
          orderSalesTax = DirectCast(oSortedOrderSalesTaxes(i), OrderSalesTax)

          'Check for dateoverlap
          bDateOverlap = (Common.Utilities.StringsEqual(prevOrgId, orderSalesTax.OrganizationId) AndAlso _
                             Common.Utilities.StringsEqual(prevOrgUnitId, orderSalesTax.OrganizationUnitId) AndAlso _
                             Common.Utilities.StringsEqual(prevCompanyNumber, orderSalesTax.CompanyNumberString) AndAlso _
                             Common.Utilities.StringsEqual(prevCountryCode, orderSalesTax.CountryCodeString) AndAlso _
                             Common.Utilities.StringsEqual(prevTaxCategoryCode, orderSalesTax.TaxCategoryCodeString) AndAlso _
                             Common.Utilities.StringsEqual(prevCalcMethod, orderSalesTax.CalcMethodCodeString) AndAlso _
                             Common.Utilities.StringsEqual(prevStateCode, orderSalesTax.StateCodeString) AndAlso _
                             Common.Utilities.StringsEqual(prevCounty, orderSalesTax.County) AndAlso _
                             Common.Utilities.StringsEqual(prevPostalLow, orderSalesTax.PostalLow) AndAlso _
                             Common.Utilities.StringsEqual(prevPostalHigh, orderSalesTax.PostalHigh) AndAlso _
                             Common.Utilities.StringsEqual(PrevCity, orderSalesTax.City))

          'Update end date if its wrongly set!
          If bDateOverlap AndAlso orderSalesTax.EffectiveEndDate <> prevBeginDate.AddDays(-1) Then
            ' The current row is older than the previous one in its group, so it ends the day
            ' before that row begins: if the previous row begins on day 10, this one ends on day
            ' 9. Afterwards, ReadOnly is restored unless the end date is empty or the row is new.
            CType(orderSalesTax, BusinessObject).ReadOnly("EffectiveEndDate") = False
            orderSalesTax.EffectiveEndDate = prevBeginDate.AddDays(-1)
          End If

          ' Unchanged rows are still trimmed above and still feed the previous-row values.
          If CType(orderSalesTax, BusinessObject).ObjectState = Enumerations.BusinessObjectState.Added OrElse CType(orderSalesTax, BusinessObject).ObjectState = Enumerations.BusinessObjectState.Modified Then
            ' Two rows of one group that begin on the same day cannot be chained, because the
            ' trimmed end date would fall before the begin date. The prevBeginDate test skips the
            ' first row.
            If prevBeginDate <> Nothing AndAlso bDateOverlap AndAlso orderSalesTax.EffectiveBeginDate = prevBeginDate Then
              Base.ProductInfo.InvalidDateIssue.Assert(True, orderSalesTax, Enumerations.ProductInfo.InvalidDateissueType.OverlappingDate)
              Return
            End If

            If Not IsDateValid(orderSalesTax, prevBeginDate) Then
              Return
            End If

            If Common.Utilities.StringsEqual("POSTAL", orderSalesTax.CalcMethodCodeString) Then
              ' Only POSTAL rows that pass the single-row checks are queued for the cross-row
              ' overlap check after the loop.
              If Not PostalCodesValid(orderSalesTax) Then
                Return
              End If
              If preValidateTaxes Is Nothing Then preValidateTaxes = New List(Of IOrderSalesTax)
              preValidateTaxes.Add(orderSalesTax)
            End If
          End If

          'EffectiveEndDate should always be readonly except when it has correct data OR the object is new!
          If bDateOverlap Then CType(orderSalesTax, BusinessObject).ReadOnly("EffectiveEndDate") = Not (orderSalesTax.EffectiveEndDate = Nothing OrElse CType(orderSalesTax, BusinessObject).IsNewObjectFlag)

          'Set Prev values
          If Not bDateOverlap Then
            ' Group values change only when a new group starts; inside a group they already equal
            ' the current row's values.
            prevOrgId = orderSalesTax.OrganizationId
            prevOrgUnitId = orderSalesTax.OrganizationUnitId
            prevCountryCode = orderSalesTax.CountryCodeString
            prevCompanyNumber = orderSalesTax.CompanyNumberString
            prevCountryCode = orderSalesTax.CountryCodeString
            prevTaxCategoryCode = orderSalesTax.TaxCategoryCodeString
            prevCalcMethod = orderSalesTax.CalcMethodCodeString
            prevStateCode = orderSalesTax.StateCodeString
            prevCounty = orderSalesTax.County
            prevPostalLow = orderSalesTax.PostalLow
            prevPostalHigh = orderSalesTax.PostalHigh
            PrevCity = orderSalesTax.City
          End If

          ' Always advanced, so each row is trimmed against the row just before it in sorted
          ' order, not against the first row of its group.
          prevBeginDate = orderSalesTax.EffectiveBeginDate
          prevEndDate = orderSalesTax.EffectiveEndDate
        Next

        ' Runs only if no row failed above, and stops at the first overlap found.
        If Not preValidateTaxes Is Nothing Then
          'Validate All before Postal Code Range crossover
          For Each oSlsTx In preValidateTaxes
            If IsPostalCodesOverlap(oSlsTx) Then
              'Return if Postal Codes Overlap Exists.
              Return
            End If
          Next
        End If
      End If
    End Sub

    ''' <summary>
    ''' Applies only to newly added rows that already have AR transaction taxes. After the
    ''' descending sort, index 0 is the latest transaction; if it is dated after the row's begin
    ''' date, the issue records that date.
    ''' </summary>
    Private Function IsDateValid(ByVal oSalesTax As IOrderSalesTax, ByVal PrevBeginDate As Date) As Boolean
      'Invoiced Transactions exists for tax line where effbegindate is less than earliest invoice date
      If CType(oSalesTax, IBusinessObject).ObjectState = Enumerations.BusinessObjectState.Added AndAlso oSalesTax.ARTransactionTaxes.Count > 0 Then
        With oSalesTax
          .ARTransactionTaxes.Sort("TransactionDate", System.ComponentModel.ListSortDirection.Descending)
          If .ARTransactionTaxes(0).TransactionDate > .EffectiveBeginDate Then
            InvoicedTransactionsExistsForTaxDefinitionIssue.Assert(True, oSalesTax, .ARTransactionTaxes(0).TransactionDate)
            Return False
          End If
        End With
      End If

      Return True
    End Function

    Private Function GetSortedTaxList() As List(Of IOrderSalesTax)
      'Sorting list of objects by KeyValue and EffectiveBeginDate in Descending order
      Dim oSortedTaxList As List(Of IOrderSalesTax) = (From s As IOrderSalesTax In Me
                        Order By s.KeyValue Descending, s.EffectiveBeginDate Descending
                        Select s).ToList
      Return oSortedTaxList
    End Function

    ''' <summary>
    ''' Before removal, the row in the same group whose begin date is the latest one earlier than
    ''' the removed row's gets its end date cleared, so it becomes open-ended again. The group is
    ''' matched on company, country, category and calc method, plus state, city, county or postal
    ''' bounds depending on the calc method; other calc methods use only the first four keys.
    ''' </summary>
    Protected Overrides Sub RemoveItem(index As Integer)
      'set the EffectiveEndDate to tax that is affected by Tax object based on
      'tax category, country code, state code, stax calc method, tax logic, company number

      Dim pOrdSlsTx As IOrderSalesTax = Me(index)
      Dim parentSalesTaxes As IOrderSalesTaxes = CType(Me.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderSalesTaxes"), IOrderSalesTaxes)
      Dim dictionary As Specialized.ListDictionary = New Specialized.ListDictionary

      With dictionary
        .Add("CompanyNumber", pOrdSlsTx.CompanyNumberString)
        .Add("CountryCode", pOrdSlsTx.CountryCodeString)
        .Add("TaxCategoryCode", pOrdSlsTx.TaxCategoryCodeString)
        .Add("CalcMethodCode", pOrdSlsTx.CalcMethodCodeString)
      End With

      With pOrdSlsTx
        Select Case .CalcMethodCodeString
          Case "STATE"
            dictionary.Add("StateCode", .StateCodeString)
          Case "CITY"
            dictionary.Add("StateCode", .StateCodeString)
            dictionary.Add("City", .City)
          Case "COUNTY"
            dictionary.Add("StateCode", .StateCodeString)
            dictionary.Add("County", .County)
          Case "POSTAL"
            If .StateCodeString.Length > 0 Then dictionary.Add("StateCode", .StateCodeString)
            dictionary.Add("PostalLow", .PostalLow)
            dictionary.Add("PostalHigh", .PostalHigh)
        End Select
      End With

      ' FindAll may return the removed row itself, but its begin date is not earlier than its own,
      ' so it is never chosen.
      Dim arrTaxes() As IBusinessObject = Me.FindAll(dictionary)

      If arrTaxes IsNot Nothing AndAlso arrTaxes.Length > 0 Then
        Dim matchingDate As Date = Nothing

        'Find the max date
        For Each ordSlsTx As IOrderSalesTax In arrTaxes
          With ordSlsTx
            ' Example: group rows begin on days 1, 10 and 20, and the day-20 row is removed, so
            ' day 10 is picked. The search only runs when GetCollection returns a collection.
            If parentSalesTaxes IsNot Nothing AndAlso Not ordSlsTx Is Nothing AndAlso matchingDate < .EffectiveBeginDate AndAlso pOrdSlsTx.EffectiveBeginDate > .EffectiveBeginDate Then
              matchingDate = .EffectiveBeginDate
            End If
          End With
        Next

        For Each ordSlsTx As IOrderSalesTax In arrTaxes
          With ordSlsTx
            ' Only the first row with that date is reopened; if no earlier row exists,
            ' matchingDate keeps its default value.
            If .EffectiveBeginDate = matchingDate Then
              'Set it to Default
              CType(ordSlsTx, IBusinessObject).ReadOnly("EffectiveEndDate") = False
              ordSlsTx.EffectiveEndDate = Nothing
              CType(ordSlsTx, IBusinessObject).ReadOnly("EffectiveEndDate") = .EffectiveEndDate <> Nothing
              Exit For
            End If
          End With
        Next
      End If

      ' The base removal runs last, once the neighbouring row has been updated.
      MyBase.RemoveItem(index)

    End Sub

  End Class

End Namespace
