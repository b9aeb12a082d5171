' Tests how the value-property classes write to and read from one in-memory CUSTOMER row. The
' constructor builds a table with the columns the properties name, makes a row and hands it to a
' BusinessObject as its SourceRow. Each SetColumnValue call gets that object and row, so a
' rejected value adds to the object's ValidationIssues and an accepted one is read back from the
' row. xUnit creates a new instance per test, so each test starts from a blank row with no issues.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace Core
  ''' <summary>
  ''' The rules a value property applies when a business object writes a value into its row, and the
  ''' SQL literal it gives a filter, each property set up as a generated InitializeSchema sets it.
  ''' </summary>
  Public Class ValuePropertyTests
    Private ReadOnly _Object As New BusinessObject()
    Private ReadOnly _Row As DataRow

    Public Sub New()
      Dim table As New DataTable("CUSTOMER")
      table.Columns.Add("MASTER_CUSTOMER_ID", GetType(String))
      table.Columns.Add("LAST_NAME", GetType(String))
      table.Columns.Add("ACTIVE_FLAG", GetType(String))
      table.Columns.Add("BIRTH_DATE", GetType(Date))
      table.Columns.Add("_GUID", GetType(String)).DefaultValue = ""
      ' NewRow never adds the row to the table, so it stays detached; the tests only read and
      ' write its fields.
      _Row = table.NewRow()
      _Object.SourceRow = _Row
    End Sub

    <Fact>
    Public Sub StringsArePaddedCapitalizedAndCutToTheirLength()
      Dim id As New StringValuePropertyInfo With {.Name = "MasterCustomerId", .ColumnName = "MASTER_CUSTOMER_ID", .MaxLength = 8,
        .Capitalization = CapitalizationRuleEnum.Uppercase, .PaddingDirection = StringPaddingDirectionEnum.Left, .PaddingCharacter = CChar("0"), .PaddingPrefix = ""}
      Dim name As New StringValuePropertyInfo With {.Name = "LastName", .ColumnName = "LAST_NAME", .MaxLength = 30, .MinLength = 2,
        .Capitalization = CapitalizationRuleEnum.ProperCase}

      ' With MaxLength 8 and left padding with "0", the three digits of "123" get five zeros in
      ' front, giving "00000123".
      id.SetColumnValue(_Object, _Row, "123")
      Assert.Equal("00000123", _Row("MASTER_CUSTOMER_ID"))
      ' The ten letters are cut to the first 8 and uppercased, giving "ABCDEFGH".
      id.SetColumnValue(_Object, _Row, "abcdefghij")
      Assert.Equal("ABCDEFGH", _Row("MASTER_CUSTOMER_ID"))
      name.SetColumnValue(_Object, _Row, "mcdonald o'brien")
      Assert.Equal("McDonald O'Brien", _Row("LAST_NAME"))
      Assert.Equal(0, _Object.ValidationIssues.Count)

      ' "x" is one character under MinLength 2, so the row keeps its earlier value and one issue
      ' is recorded.
      name.SetColumnValue(_Object, _Row, "x")
      Assert.Equal("McDonald O'Brien", _Row("LAST_NAME"))
      Assert.Equal(1, _Object.ValidationIssues.Count)
      ' An empty string clears the column to null instead of failing the minimum length.
      name.SetColumnValue(_Object, _Row, "")
      Assert.True(_Row.IsNull("LAST_NAME"))
    End Sub

    ''' <summary>
    ''' A required auto-numbered id left empty on a new row is the database's to assign: the row
    ''' keeps no value and no issue stops the save.
    ''' </summary>
    <Fact>
    Public Sub EmptyAutoNumberedIdIsLeftToTheDatabase()
      Dim id As New StringValuePropertyInfo With {.Name = "MasterCustomerId", .ColumnName = "MASTER_CUSTOMER_ID", .MaxLength = 8,
        .IsRequired = True, .IsAutoNumbered = True}
      id.SetColumnValue(_Object, _Row, "")
      Assert.True(_Row.IsNull("MASTER_CUSTOMER_ID"))
      Assert.Equal(0, _Object.ValidationIssues.Count)
    End Sub

    <Fact>
    Public Sub TwelveOClockIsNoonOrMidnightInMilitaryTime()
      Dim time As New TimeValuePropertyInfo With {.Hour = "12", .Minute = "30", .AMPM = AMPM_TIME.PM}
      Assert.Equal("12:30", time.ToMilitaryTime())
      ' 12 AM maps to hour 00, while 12 PM stays 12.
      time.AMPM = AMPM_TIME.AM
      Assert.Equal("00:30", time.ToMilitaryTime())
    End Sub

    <Fact>
    Public Sub BooleansAreStoredAsYOrN()
      Dim flag As New BooleanValuePropertyInfo With {.Name = "ActiveFlag", .ColumnName = "ACTIVE_FLAG", .Type = GetType(Boolean), .DefaultValue = False}
      flag.SetColumnValue(_Object, _Row, True)
      Assert.Equal("Y", _Row("ACTIVE_FLAG"))
      Assert.True(CBool(flag.GetColumnValue(_Row)))
      ' A string such as "no" is still stored as the flag letter "N".
      flag.SetColumnValue(_Object, _Row, "no")
      Assert.Equal("N", _Row("ACTIVE_FLAG"))
      _Row("ACTIVE_FLAG") = "y"
      Assert.True(CBool(flag.GetColumnValue(_Row)))
      ' Writing Nothing reads back as False, matching the DefaultValue of False.
      flag.SetColumnValue(_Object, _Row, Nothing)
      Assert.False(CBool(flag.GetColumnValue(_Row)))
      Assert.Equal("'Y'", flag.QuotedValue(True))
      Assert.Equal("null", flag.QuotedValue(DBNull.Value))
    End Sub

    <Fact>
    Public Sub DatesStoreNoMinimumAndQuoteInSortableForm()
      Dim birth As New DateValuePropertyInfo With {.Name = "BirthDate", .ColumnName = "BIRTH_DATE", .Type = GetType(Date)}
      Dim day As New Date(2024, 3, 5, 14, 30, 0)
      birth.SetColumnValue(_Object, _Row, day)
      ' An unparseable string leaves the date stored just before it in place.
      birth.SetColumnValue(_Object, _Row, "not a date")
      Assert.Equal(day, birth.GetColumnValue(_Row))
      ' Date.MinValue is stored as null, so the read returns Nothing.
      birth.SetColumnValue(_Object, _Row, Date.MinValue)
      Assert.Null(birth.GetColumnValue(_Row))
      Assert.Equal("'2024-03-05T14:30:00'", birth.QuotedValue(day))
      Assert.Equal("null", birth.QuotedValue(Nothing))
      Assert.Equal(DBNull.Value, birth.DefaultValue)
    End Sub
  End Class
End Namespace
