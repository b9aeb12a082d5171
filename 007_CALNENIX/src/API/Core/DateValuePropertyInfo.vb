#Region "Imports"

Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.Events

#End Region

Namespace API.Core

    ''' <summary>
    ''' Describes a date property. It also hosts a shared clock that follows the database server's
    ''' local time through cached offsets.
    ''' </summary>
    Public Class DateValuePropertyInfo
        Inherits ValuePropertyInfo
        Implements IDateValuePropertyInfo

#Region "Private Declarations"
        Friend _DateRule As DateRuleEnum
        ''' <summary>
        ''' Shared by all instances. MinValue makes the first ServerDateTime read query the server.
        ''' </summary>
        Private Shared _LastServerDateRefresh As DateTime = System.DateTime.MinValue
        Private Shared _ServerDaysOffset As Integer = 0
        Private Shared _ServerHoursOffset As Integer = 0
        Private Shared _ServerMinutesOffset As Integer = 0
#End Region

        Public Sub New()
        End Sub

        Public Property DateRule() As CALNENIX.Enumerations.DateRuleEnum Implements IDateValuePropertyInfo.DateRule
            Get
                Return _DateRule
            End Get
            Set(ByVal Value As CALNENIX.Enumerations.DateRuleEnum)
                _DateRule = Value
            End Set
        End Property

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object

            ' A null column reads as Nothing, while the numeric types read 0.
            If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
                Return Nothing
            Else
                Return CType(Row(_ColumnName), Date)
            End If

        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject,
                                            ByVal Row As System.Data.DataRow,
                                            ByVal Value As Object)

            ' A value that is neither null nor a date is ignored, and the column keeps its old
            ' value.
            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Row(_ColumnName) = DBNull.Value
            ElseIf IsDate(Value)
                'added so default/nothing dates get set to null, to avoid 1/1/1900 in the system
                If CType(Value, Date) = Date.MinValue Then
                    Row(_ColumnName) = DBNull.Value
                Else
                    Row(_ColumnName) = CType(Value, Date)
                End If
            End If

        End Sub

        Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String

            Return QuotedValue(Value)

        End Function

        Public Overrides Function QuotedValue(ByVal Value As Object) As String

            Dim SQL As String = SQLValue(Value)
            ' "null" must stay unquoted so SQL sees NULL and not the text.
            If SQL = "null" Then
                Return SQL
            Else
                ' Quotes are doubled for pass-through text that did not parse as a date.
                Return "'" & SQL.Replace("'", "''") & "'"
            End If

        End Function

        Public Overrides Function SQLValue(ByVal Value As Object) As String

            Dim d As DateTime

            'adding conditional logic to handle if a 12:00 AM date or time zone shift causes a Time Span to be passed,
            'like one from a DateValuePropertyFilter
            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Return "null"
            ElseIf System.DateTime.TryParse(Value, d) Then
                ' Uses the invariant sortable form with a T separator, so the output does not
                ' depend on the current culture. Fractions of a second are dropped.
                Return d.ToString(System.Globalization.DateTimeFormatInfo.InvariantInfo.SortableDateTimePattern)
            Else
                ' Text that is not a date is returned unchanged here. QuotedValue escapes it.
                Return CType(Value, String)
            End If

        End Function

        Public Overrides Property DefaultValue() As Object
            Get
                ' With no default set, a required property gets Nothing and an optional one gets
                ' DBNull.
                If _DefaultValue Is Nothing Then
                    If _IsRequired Then
                        Return Nothing
                    Else
                        Return System.DBNull.Value
                    End If
                ElseIf _DefaultValue Is System.DBNull.Value
                    ' A DBNull default is reset to Nothing, so the cast below yields
                    ' Date.MinValue, which SetColumnValue stores as null.
                    _DefaultValue = Nothing
                End If
                Return CType(_DefaultValue, Date)
            End Get
            Set(ByVal Value As Object)
                _DefaultValue = Value
            End Set
        End Property

		''' <summary>
		''' Returns local time shifted by the cached server offsets, refreshed at most every 15
		''' minutes. The refresh time is recorded only after a successful query, so a failing query
		''' throws on every read.
		''' </summary>
		Public Shared ReadOnly Property ServerDateTime() As DateTime
			Get
				' Also true on the first read, because the last refresh starts at MinValue.
				If DateTime.Now.AddMinutes(-15) > _LastServerDateRefresh Then
					GetServerDateTime()
					_LastServerDateRefresh = DateTime.Now
				End If
	
				Return DateTime.Now.AddDays(_ServerDaysOffset).AddHours(_ServerHoursOffset).AddMinutes(_ServerMinutesOffset)
			End Get
		End Property

		'refresh this offset every once in a while, to make sure DST switches are caught and don't mess with our times
		Private Shared Function GetServerDateTime() As DateTime
			Dim ds As DataSet = Nothing
			Dim rs As IResultSet = Nothing
			Dim ServerDateTime As DateTime

			' GetDate() returns the database server's local time, so the offsets follow that
			' server's clock and its DST rules.
			Dim req As New SimpleRequest("ServerDateTime", "Select GetDate() as ServerDateTime", Nothing)
			rs = App.GetData(req)
			If Not (rs Is Nothing) Then ds = rs.Unpack

			' Exactly one result table is required. Anything else throws rather than falling back
			' to local time.
			If Not ds Is Nothing AndAlso Not ds.Tables Is Nothing AndAlso ds.Tables.Count = 1 Then
				ServerDateTime = ds.Tables(0).Rows(0)("ServerDateTime")
			Else
				Throw New System.ApplicationException("Unable to determine Database Server Date / Time.")
			End If

			' Days are worked out first from the dates, then hours and minutes from the remaining
			' difference. Example: server 10:40 and local 09:10 on the same date give 0 days and a
			' net offset of 90 minutes.
			ServerTimeDaysOffset(ServerDateTime)
			ServerTimeHoursOffset(ServerDateTime)
			ServerTimeMinutesOffset(ServerDateTime)
			Return ServerDateTime
		End Function

		Private Shared Sub ServerTimeDaysOffset(ServerTime As DateTime)
			' Whole days between the server's date and the local date. A server time later today
			' gives 0, and one still on the previous date gives -1.
			_ServerDaysOffset = (ServerTime.Date - System.DateTime.Now.Date).Days
		End Sub

		Private Shared Sub ServerTimeHoursOffset(ServerTime As DateTime)
			'we reset the days offset already, so we only need the hour
			_ServerHoursOffset = CInt(Math.Round(((ServerTime - System.DateTime.Now).TotalMinutes - _ServerDaysOffset * 1440) / 60))
		End Sub

		Private Shared Sub ServerTimeMinutesOffset(ServerTime As DateTime)
			'figure out the minute offset if not a flat hour (some countries declare DST by 15, 30 or 45 minute
			'differences), so we can deal with the previous minute/hour in case it falls on the other side of DST
			Dim TempMinuteIntervals As Integer = CInt(Math.Round((ServerTime - System.DateTime.Now).TotalMinutes)) - _ServerDaysOffset * 1440 - _ServerHoursOffset * 60
			' The minutes left beside the rounded hours are snapped to ±15 or ±30, allowing one minute
			' of clock drift. Anything else counts as 0, e.g. 29 gives 30 and 20 gives 0.
			If TempMinuteIntervals >= 14 AndAlso TempMinuteIntervals <= 16 Then
				_ServerMinutesOffset = 15
			ElseIf TempMinuteIntervals <= -14 AndAlso TempMinuteIntervals >= -16 Then
				_ServerMinutesOffset = -15
			ElseIf TempMinuteIntervals >= 29 AndAlso TempMinuteIntervals <= 31 Then
				_ServerMinutesOffset = 30
			ElseIf TempMinuteIntervals <= -29 AndAlso TempMinuteIntervals >= -31 Then
				_ServerMinutesOffset = -30
			Else
				_ServerMinutesOffset = 0
			End If
		End Sub

    End Class

End Namespace
