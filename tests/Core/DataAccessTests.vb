Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Messaging
Imports CALNENIX.Messaging.Delivery
Imports CALNENIX.Server.DataAccess
Imports CALNENIX.SqlObjects

' The tests share one started API and its caches, as one process of the program does: they run one
' at a time, so one test's cache clearing or open batch doesn't reach another's.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Namespace Core
  ''' <summary>
  ''' The data layer under Global: the SQL and values a SelectRequest carries, the SQL Server to
  ''' PostgreSQL adapter, and Global's data calls answered by the data-access processors on the CI
  ''' database calnenix@localhost.
  ''' </summary>
  Public Class DataAccessTests
    ''' <summary>
    ''' The start: the initializer on the start's configuration beside the tests, signed in with the
    ''' seat of the start's settings (ADMIN); Global and the services then send through the
    ''' in-process server on the CI database calnenix@localhost.
    ''' </summary>
    Friend Shared Sub Connect()
      SyncLock GetType(DataAccessTests)
        If Not PersonifyInitializer.Initialize(AppDomain.CurrentDomain.BaseDirectory, New SeatInformationProvider()) Then
          Throw New InvalidOperationException("The API did not start.")
        End If
      End SyncLock
    End Sub

    <Fact>
    Public Sub SelectRequestCarriesItsValuesAsParameters()
      ' InventoryProduct's count of open order lines for a product in fulfil status N or L.
      Dim request As New SelectRequest("ORDER_DETAIL")
      request.Tables.Add("ORDER_DETAIL").AggregateExpressions.Add(New AggregateSumExpression("ORDER_DETAIL", "ORDER_QTY"))
      request.Parameters.Add(New ParameterItem("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", 42L))
      request.Parameters.Add(New ParameterItem("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE1", "N", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And, True))
      request.Parameters.Add(New ParameterItem("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE2", "L", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
      request.Parameters.Add("ORDER_DETAIL", "BIN_LOCATION", "BIN_LOCATION", "A1", ParameterDirection.Input, QueryOperatorType.StartsWith)

      Assert.Equal("SELECT SUM(ORDER_DETAIL.ORDER_QTY) FROM ORDER_DETAIL WHERE ORDER_DETAIL.PRODUCT_ID = @PRODUCT_ID" &
                   " AND (ORDER_DETAIL.FULFILL_STATUS_CODE = @FULFILL_STATUS_CODE1 OR ORDER_DETAIL.FULFILL_STATUS_CODE = @FULFILL_STATUS_CODE2)" &
                   " AND ORDER_DETAIL.BIN_LOCATION LIKE @BIN_LOCATION", request.SQL)
      Dim values As Dictionary(Of String, Object) = request.GetParameterValues()
      Assert.Equal(42L, values("PRODUCT_ID"))
      Assert.Equal("N", values("FULFILL_STATUS_CODE1"))
      Assert.Equal("L", values("FULFILL_STATUS_CODE2"))
      Assert.Equal("A1%", values("BIN_LOCATION"))
    End Sub

    <Fact>
    Public Sub DialectTurnsSqlServerConstructsIntoPostgreSqlOutsideLiterals()
      Assert.Equal("SELECT COALESCE(DESCR, N'[none] GETDATE()') AS ""Descr"", LOCALTIMESTAMP, ""Order Date"" FROM APP_CURRENCY WHERE CURRENCY_CODE = N'O''B' LIMIT 5",
                   SqlServerDialect.Adapt("SELECT TOP 5 ISNULL([DESCR], N'[none] GETDATE()') AS 'Descr', GETDATE(), [Order Date] FROM [dbo].[APP_CURRENCY] WITH (NOLOCK) WHERE CURRENCY_CODE = N'O''B'"))
      Assert.Equal("INSERT INTO APP_CURRENCY (CURRENCY_CODE) VALUES (N'TST')", SqlServerDialect.Adapt("INSERT [APP_CURRENCY] (CURRENCY_CODE) VALUES (N'TST')"))
    End Sub

    ''' <summary>
    ''' A column that a DataAccess.SelectRequest selects under an alias is read back under the alias.
    ''' </summary>
    <Fact>
    Public Sub SelectRequestReadsAColumnUnderItsAlias()
      Connect()
      Dim request As New DataAccess.SelectRequest("APP_CURRENCY")
      request.AddColumn("CURRENCY_CODE", "Code")
      request.AddColumn("DESCR")
      request.AddTable("APP_CURRENCY")
      request.AddCondition("CURRENCY_CODE = 'USD'")
      Dim row As DataRow = Assert.Single([Global].GetDataSet(request).Tables("APP_CURRENCY").Rows.Cast(Of DataRow)())
      Assert.Equal("USD", row("Code"))
      Assert.Equal("US Dollar", row("DESCR"))
    End Sub

    ''' <summary>
    ''' Global's data calls sent through the process's delivery strategy to the data-access
    ''' processors: a next number, a save in one transaction, a read, and the authentication web
    ''' service's password query with its values given as name/value pairs.
    ''' </summary>
    <Fact>
    Public Sub GlobalDataCallsRunOnPostgreSql()
      Connect()
      Dim number As Long = [Global].App.NextNumber("CORE_TEST", "TEST_ID")
      Assert.Equal(number + 1, [Global].App.NextNumber("CORE_TEST", "TEST_ID"))

      Dim save As New DataAccess.RequestSet()
      save.Add(New DataAccess.SimpleRequest("Delete", "DELETE [APP_CURRENCY] WHERE CURRENCY_CODE = N'TST'"))
      save.Add(New DataAccess.SimpleRequest("Insert", "INSERT [APP_CURRENCY] (CURRENCY_CODE, DESCR, ADDDATE) VALUES (N'TST', N'O''Test', GETDATE())"))
      Dim saved As DataTable = [Global].SaveData(save).Unpack().Tables(0)
      Assert.All(saved.Rows.Cast(Of DataRow)(), Sub(r) Assert.True(CBool(r("Success")), CStr(r("Message"))))

      Dim read As DataTable = [Global].GetDataSet(New DataAccess.SimpleRequest("APP_CURRENCY", "SELECT TOP 1 ISNULL(CURRENCY_SYMBOL, '-') AS 'Symbol', DESCR FROM APP_CURRENCY WHERE CURRENCY_CODE = 'TST'")).Tables("APP_CURRENCY")
      Assert.Equal("-", Assert.Single(read.Rows.Cast(Of DataRow)())("Symbol"))
      Assert.Equal("O'Test", read.Rows(0)("DESCR"))
      save.RemoveAt(1)
      [Global].SaveData(save)

      Dim password As New SelectRequest("GetUserPassword")
      password.Tables.Add("psm_user_password", "PSMPSWD").ResultColumns.Add("PASSWORD")
      password.Parameters.Add("PSMPSWD", "USER_ID", "USER_ID")
      Assert.Throws(Of ArgumentException)(Sub() [Global].App.Execute(password, "USER_ID"))
      Assert.Throws(Of ArgumentException)(Sub() [Global].App.Execute(password, 1, "ADMIN"))
      Dim found As IQueryResult = [Global].App.Execute(password, "USER_ID", "ADMIN")
      Assert.True(found.Success, String.Join(" ", found.ValidationMessages))
      Assert.Equal(20, CType(Assert.Single(found.DataSet.Tables(0).Rows.Cast(Of DataRow)())("PASSWORD"), Byte()).Length)
      Dim pairs() As Object = {"USER_ID", Nothing}
      Assert.Empty([Global].App.Execute(password, pairs).DataSet.Tables(0).Rows)
      Assert.Same(DBNull.Value, pairs(1))
    End Sub
  End Class
End Namespace
