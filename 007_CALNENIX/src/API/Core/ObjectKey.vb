Imports Milerel.DataServices.Common
Imports System
Imports System.Text.RegularExpressions
Imports System.Data

Namespace API.Core

''' <summary>
''' This serialzable class is used to hold the keys for an object.  Keys are always returned
''' as strings.  All numbers, dates, and other types are represented as strings.  For multi-part
''' primary keys, the pipe character is used to delimit the parts of the primary key.  There must
''' be no spaces in the string returned by the ToString function unless there is whitespace in 
''' the data for the key.
''' </summary>
<Serializable()> _
Public Class ObjectKey
    Implements IObjectKey


    ''' <summary>
    ''' Stays Nothing after the parameterless constructor until Parse runs, and ToString then
    ''' returns an empty string.
    ''' </summary>
    Private _KeyParts() As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal KeyCount As Integer)
        ' Every slot starts as Nothing, and String.Join writes those as empty, so a three-part key
        ' prints as "||" until the parts are filled.
        _KeyParts = CType(Array.CreateInstance(GetType(System.String), KeyCount), String())
    End Sub

    Public Sub New(ByVal UniqueKey As String)
        Parse(UniqueKey)
    End Sub

    Public Sub New(ByVal Schema As ISchema, ByVal Row As DataRow)
        Parse(Schema, Row)
    End Sub

    ''' <summary>
    ''' This method returns an array of strings which contains the constituent key parts for the key.
    ''' </summary>
    Public ReadOnly Property KeyParts() As String() Implements IObjectKey.KeyParts
        Get
            Return _KeyParts
        End Get
    End Property

    Public Sub Parse(ByVal UniqueKey As String) Implements IObjectKey.Parse
        ' The pipe is escaped because a bare | means alternation in a regex. "12|A|3" gives
        ' {"12","A","3"}, and an empty string gives one empty part.
        _KeyParts = Regex.Split(UniqueKey, "\|")
    End Sub

    Public Sub Parse(ByVal Schema As ISchema, ByVal Row As DataRow) Implements IObjectKey.Parse
        Dim KeySchema As IPropertyInfoList

        KeySchema = Schema.PrimaryKey
        ' Parts follow the order of Schema.PrimaryKey, and GetWhereClause relies on that order to
        ' pair each part with its column.
        _KeyParts = CType(Array.CreateInstance(GetType(System.String), KeySchema.Count), String())
        Dim i As Integer
        For i = 0 To KeySchema.Count - 1
            _KeyParts(i) = CType(Row(CType(KeySchema(i), IValuePropertyInfo).ColumnName), String)
        Next
    End Sub

    ' Return the formatted weird string for the object key
    Public Overrides Function ToString() As String Implements IObjectKey.ToString
        If (_KeyParts Is Nothing OrElse _KeyParts.Length <= 0) Then
            Return ""
        End If
        Return String.Join("|", _KeyParts)
    End Function
    Protected Friend Function GetWhereClause(ByVal Schema As ISchema) As String
        Dim where As New System.Text.StringBuilder
        Dim i As Integer
        Dim keySchema As IPropertyInfoList

        keySchema = Schema.PrimaryKey
        ' A single-column key that arrived in several parts is combined into one value and
        ' compared against that one column.
        If keySchema.Count = 1 AndAlso _KeyParts.Length > 1 Then
            Dim key As String = String.Join("|", _KeyParts)
            where.Append(Schema.TableName)
            where.Append(".")
            where.Append(CType(keySchema(0), IValuePropertyInfo).ColumnName)
            where.Append("=")
            where.Append(CType(keySchema(0), IValuePropertyInfo).QuotedValue(key))
        Else
            For i = 0 To keySchema.Count - 1
                ' Key columns beyond the supplied parts are left out, so a shorter key filters on
                ' the leading columns only, and extra parts are ignored. For table T with key
                ' columns ID and CODE, "12|A" yields T.ID=... and T.CODE=..., with quoting left to
                ' QuotedValue.
                If i < _KeyParts.Length Then
                    If i > 0 Then
                        where.Append(" and ")
                    End If

                    where.Append(Schema.TableName)
                    where.Append(".")
                    where.Append(CType(keySchema(i), IValuePropertyInfo).ColumnName)
                    where.Append("=")
                    where.Append(CType(keySchema(i), IValuePropertyInfo).QuotedValue(_KeyParts(i)))
                End If
            Next
        End If

        Return where.ToString()
    End Function

End Class
End Namespace
