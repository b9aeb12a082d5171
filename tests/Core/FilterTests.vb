Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace Core
  ''' <summary>
  ''' The WHERE text a collection's Filter builds from its schema. A collection's Fill sends it to
  ''' the database and, when the filter is cacheable, selects its cached rows with the same text.
  ''' </summary>
  Public Class FilterTests
    ''' <summary>
    ''' CUSTOMER as a generated InitializeSchema builds it: key MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID.
    ''' </summary>
    Private Shared Function CustomerSchema() As Schema
      Dim schema As New Schema With {.Name = "ICustomers", .TableName = "CUSTOMER", .DatabaseObjectType = DatabaseObjectTypeEnum.Table}
      schema.Add(New StringValuePropertyInfo With {.Name = "MasterCustomerId", .ColumnName = "MASTER_CUSTOMER_ID", .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty, .IsValueType = True, .MaxLength = 8, .KeyPosition = 1})
      schema.Add(New LongValuePropertyInfo With {.Name = "SubCustomerId", .ColumnName = "SUB_CUSTOMER_ID", .Type = GetType(Long),
        .PropertyType = PropertyTypeEnum.DataProperty, .IsValueType = True, .KeyPosition = 2})
      schema.Add(New StringValuePropertyInfo With {.Name = "LastName", .ColumnName = "LAST_NAME", .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty, .IsValueType = True, .MaxLength = 30})
      Return schema
    End Function

    <Fact>
    Public Sub WhereClauseQuotesEachValueByItsTypeAndSelectsTheCachedRows()
      Dim filter As New Filter(CustomerSchema())
      filter.Add("MasterCustomerId", "000123")
      filter.Add("LastName", "O'Brien")
      filter.Add("SubCustomerId", QueryOperatorEnum.GreaterThan, "0")
      filter.Add("NoSuchProperty", "x")

      Assert.Equal("MASTER_CUSTOMER_ID='000123' and LAST_NAME='O''Brien' and SUB_CUSTOMER_ID>0", filter.WhereClause())
      Assert.True(filter.IsCacheable())
      Dim cached As DataTable = filter.Schema.CreateTable()
      cached.Rows.Add("000123", 0, "O'Brien")
      cached.Rows.Add("000123", 1, "O'Brien")
      cached.Rows.Add("000124", 1, "O'Brien")
      Dim found As DataRow() = cached.Select(filter.WhereClause())
      Assert.Equal(1L, CLng(Assert.Single(found)("SUB_CUSTOMER_ID")))
    End Sub

    <Fact>
    Public Sub PatternOperatorsPutTheWildcardOnTheOpenEnd()
      Dim schema As Schema = CustomerSchema()
      Dim lastName As IValuePropertyInfo = schema.Column("LAST_NAME")
      Dim filter As New Filter(schema)
      filter.Add("LastName", QueryOperatorEnum.BeginsWith, "Mc")
      filter.Add("LastName", QueryOperatorEnum.EndsWith, "son")
      filter.Add("SubCustomerId", QueryOperatorEnum.In, "1,2")
      Assert.Equal("LAST_NAME Like 'Mc%' and LAST_NAME Like '%son' and SUB_CUSTOMER_ID In (1,2)", filter.WhereClause())
      Assert.False(filter.IsCacheable())

      DataAccessTests.Connect()
      Dim search As New SearchObject("CALNENIX", "CALNENIX")
      Assert.Equal("CUSTOMER.LAST_NAME LIKE 'Mc%'", search.GetWhereExpression(New SearchProperty("LastName", QueryOperatorEnum.StartsWith, "Mc") With {.PropertyInfo = lastName}))
      Assert.Equal("CUSTOMER.LAST_NAME LIKE '%son'", search.GetWhereExpression(New SearchProperty("LastName", QueryOperatorEnum.EndsWith, "son") With {.PropertyInfo = lastName}))
      Assert.Equal("CUSTOMER.LAST_NAME in ('A','O''B')", search.GetWhereExpression(New SearchProperty("LastName", QueryOperatorEnum.ListEquals, "(A, O'B)") With {.PropertyInfo = lastName}))
    End Sub

    ''' <summary>
    ''' A date searched as not equal is a range on both sides, kept in brackets so that the criteria
    ''' joined to it by AND still hold on either side.
    ''' </summary>
    <Fact>
    Public Sub DateNotEqualIsBracketedForTheCriteriaBesideIt()
      Dim schema As Schema = CustomerSchema()
      schema.Add(New DateValuePropertyInfo With {.Name = "BirthDate", .ColumnName = "BIRTH_DATE", .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty, .IsValueType = True})
      DataAccessTests.Connect()
      Dim search As New SearchObject("CALNENIX", "CALNENIX")
      Dim birth As New SearchProperty("BirthDate", QueryOperatorEnum.NotEqualTo, "2024-03-05") With {.PropertyInfo = schema.Column("BIRTH_DATE"), .RenderAs = SearchParameterRenderAsEnum.DateValue}
      Assert.Equal("(CUSTOMER.BIRTH_DATE<'2024-03-05T00:00:00' OR CUSTOMER.BIRTH_DATE >='2024-03-06T00:00:00')", search.GetWhereExpression(birth))
    End Sub

    ''' <summary>
    ''' A filter item of raw SQL (a function call no cached table can evaluate) makes the filter
    ''' not cacheable, so a collection's Fill takes its rows from the database alone.
    ''' </summary>
    <Fact>
    Public Sub RawSqlItemIsFilledFromTheDatabase()
      DataAccessTests.Connect()
      Dim customers As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers")
      customers.Filter.Add(New FilterItem("LOWER(MASTER_CUSTOMER_ID) = 'ordercust001'"))
      customers.Fill()
      Assert.Equal("ORDERCUST001", CType(Assert.Single(customers), API.CustomerInfo.ICustomer).MasterCustomerId)
    End Sub

    ''' <summary>
    ''' A collection filled one page at a time in its sort order: page 2 of one row holds the second
    ''' of the two customers by last name.
    ''' </summary>
    <Fact>
    Public Sub SortedFillReadsOnePage()
      DataAccessTests.Connect()
      Dim customers As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers")
      customers.Filter.Add(New FilterItem("MASTER_CUSTOMER_ID IN ('000000000901', '000000000902')"))
      customers.SortProperties.Add(New SortPropertyInfo("LastName"))
      customers.RowsPerPage = 1
      customers.PageNumber = 2
      customers.Fill()
      Assert.Equal("Program Committee", CType(Assert.Single(customers), API.CustomerInfo.ICustomer).LastName)
    End Sub

    ''' <summary>
    ''' A filter on a Y/N column given the text of True (as Filter.Add takes text) selects the rows
    ''' stored "Y".
    ''' </summary>
    <Fact>
    Public Sub BooleanFilterTakesTheTextOfTrueAsY()
      DataAccessTests.Connect()
      Dim customers As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers")
      customers.Filter.Add("MasterCustomerId", "AR0000000001")
      customers.Filter.Add("CanPlaceOrderFlag", CStr(True))
      customers.Fill()
      Assert.Equal("AR0000000001", CType(Assert.Single(customers), API.CustomerInfo.ICustomer).MasterCustomerId)
    End Sub

    ''' <summary>
    ''' A Like item sends its pattern as given, so a collection's Fill takes the rows that match it.
    ''' </summary>
    <Fact>
    Public Sub LikeItemIsFilledWithItsPattern()
      DataAccessTests.Connect()
      Dim customers As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "Customers")
      customers.Filter.Add("MasterCustomerId", QueryOperatorEnum.Like, "ORDERCUST00_")
      customers.Fill()
      Assert.Equal({"ORDERCUST001", "ORDERCUST002"}, customers.Cast(Of API.CustomerInfo.ICustomer)().Select(Function(c) c.MasterCustomerId).OrderBy(Function(id) id).ToArray())
    End Sub

    ''' <summary>
    ''' Search criteria are found by key after an earlier criterion is removed: the later ones
    ''' moved down a place.
    ''' </summary>
    <Fact>
    Public Sub SearchCriterionIsFoundByKeyAfterAnEarlierOneIsRemoved()
      Dim criteria As New SearchPropertyCollection
      criteria.Add("MasterCustomerId", "000123")
      criteria.Add("LastName", "Mc")
      criteria.Remove(criteria("MasterCustomerId"))
      Assert.Null(criteria("MasterCustomerId"))
      Assert.Equal("Mc", criteria("LastName").Value)
    End Sub

    ''' <summary>
    ''' Business objects compared with one another follow their collection's first sort property:
    ''' sorted ascending by Code, the lowest code comes first.
    ''' </summary>
    <Fact>
    Public Sub ObjectsComparedInAnAscendingCollectionSortAscending()
      Dim codes As IBusinessObjectCollection = UnsortedCodes()
      codes.SortProperties.Add(New SortPropertyInfo("Code", SortDirection.Ascending))
      Dim sorted As List(Of IBusinessObject) = codes.ToList()
      sorted.Sort()
      Assert.Equal({"A", "B", "C"}, sorted.Select(Function(o) CType(o, API.ApplicationInfo.IApplicationCode).Code))
    End Sub

    ''' <summary>
    ''' A collection sorted ascending by a date-time puts a morning before an afternoon of the same
    ''' day.
    ''' </summary>
    <Fact>
    Public Sub CollectionSortedByADateTimePutsTheMorningFirst()
      DataAccessTests.Connect()
      Dim activities As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerActivities")
      For Each hour As Integer In {14, 9}
        CType(activities.AddNew(), API.CustomerInfo.ICustomerActivity).ActivityDate = New Date(2030, 1, 2, hour, 0, 0)
      Next
      activities.Sort("ActivityDate", System.ComponentModel.ListSortDirection.Ascending)
      Assert.Equal({9, 14}, activities.Cast(Of API.CustomerInfo.ICustomerActivity)().Select(Function(a) a.ActivityDate.Hour))
    End Sub

    ''' <summary>
    ''' A collection sorted by a sort property given as ASC, as the award questions and the address
    ''' views are, comes out ascending.
    ''' </summary>
    <Fact>
    Public Sub CollectionSortedAscIsAscending()
      Dim codes As IBusinessObjectCollection = UnsortedCodes()
      codes.Sort(New SortPropertyInfo("Code", SortDirection.ASC))
      Assert.Equal({"A", "B", "C"}, codes.Cast(Of API.ApplicationInfo.IApplicationCode)().Select(Function(c) c.Code))
    End Sub

    ''' <summary>New application codes B, C and A, in that order.</summary>
    Private Shared Function UnsortedCodes() As IBusinessObjectCollection
      DataAccessTests.Connect()
      Dim codes As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.ApplicationInfo, "ApplicationCodes")
      For Each code As String In {"B", "C", "A"}
        CType(codes.AddNew(), API.ApplicationInfo.IApplicationCode).Code = code
      Next
      Return codes
    End Function
  End Class
End Namespace
