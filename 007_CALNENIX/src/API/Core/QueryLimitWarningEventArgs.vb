' Carries a record count, a limit and an initial Cancel flag, chosen by the raiser, that a handler
' may change.
Namespace API.Core
	Public Class QueryLimitWarningEventArgs
		Public Records As Integer
		Public Limit As Integer
		Public Cancel As Boolean

		Public Sub New(ByVal Records As Integer, ByVal Limit As Integer, ByVal Cancel As Boolean)
			Me.Records = Records
			Me.Limit = Limit
			Me.Cancel = Cancel
		End Sub
	End Class
End Namespace
