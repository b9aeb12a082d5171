Imports System.ComponentModel

Partial Public Module Common

  ''' <summary>
  ''' String comparison and data helpers.
  ''' </summary>
  Public NotInheritable Class Utilities

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Nothing counts as the empty string. The comparison is ordinal, and ignores case only when
    ''' IgnoreCase is True.
    ''' </summary>
    Public Shared Function StringsEqual(ByVal Value1 As String, ByVal Value2 As String, Optional ByVal IgnoreCase As Boolean = False) As Boolean
      Return String.Equals(If(Value1, String.Empty), If(Value2, String.Empty), If(IgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))
    End Function

    ''' <summary>
    ''' True when Value equals (case-sensitively) one of Values.
    ''' </summary>
    Public Shared Function StringInArr(ByVal Value As String, ByVal ParamArray Values() As String) As Boolean
      If Values Is Nothing Then Return False
      For Each Item As String In Values
        If StringsEqual(Value, Item) Then Return True
      Next
      Return False
    End Function

    ''' <summary>
    ''' True when both values are set (not Nothing or DBNull) and NewValue converts to the type of
    ''' OldValue, so the two can be compared.
    ''' </summary>
    Public Shared Function CanCast(ByVal OldValue As Object, ByVal NewValue As Object) As Boolean
      If OldValue Is Nothing OrElse NewValue Is Nothing OrElse TypeOf OldValue Is DBNull OrElse TypeOf NewValue Is DBNull Then Return False
      Try
        CTypeDynamic(NewValue, OldValue.GetType())
        Return True
      Catch ex As InvalidCastException
        Return False
      Catch ex As FormatException
        Return False
      Catch ex As OverflowException
        Return False
      End Try
    End Function

    ''' <summary>
    ''' Gives each column of Source that Target also holds the data type of Target's column, so
    ''' that Target.Merge(Source) does not fail on a type mismatch. Values are converted, DBNull
    ''' is kept.
    ''' </summary>
    Public Shared Sub ResetColumnAttributes(ByVal Target As DataTable, ByVal Source As DataTable)
      If Target Is Nothing OrElse Source Is Nothing Then Return
      For Each SourceColumn As DataColumn In Source.Columns.Cast(Of DataColumn)().ToArray()
        Dim TargetColumn As DataColumn = Target.Columns(SourceColumn.ColumnName)
        If TargetColumn Is Nothing OrElse TargetColumn.DataType Is SourceColumn.DataType Then Continue For

        Dim NewColumn As New DataColumn(SourceColumn.ColumnName & "_" & Guid.NewGuid.ToString("N"), TargetColumn.DataType)
        Source.Columns.Add(NewColumn)
        For Each Row As DataRow In Source.Rows
          If Row(SourceColumn) IsNot DBNull.Value Then Row(NewColumn) = CTypeDynamic(Row(SourceColumn), TargetColumn.DataType)
        Next
        Dim Ordinal As Integer = SourceColumn.Ordinal
        Dim Name As String = SourceColumn.ColumnName
        Source.Columns.Remove(SourceColumn)
        NewColumn.ColumnName = Name
        NewColumn.SetOrdinal(Ordinal)
      Next
    End Sub

    ''' <summary>
    ''' Display name of a property, as the program shows it.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Class)>
    Public Class LDisplayNameAttribute
      Inherits DisplayNameAttribute

      Public Sub New(ByVal DisplayName As String)
        MyBase.New(DisplayName)
      End Sub
    End Class

  End Class

End Module
