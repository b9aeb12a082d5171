' Carries a record count and a limit to a handler, with a Cancel flag that starts False.
Namespace API.Core
	Public Class QueryLimitErrorEventArgs
		Public Records As Integer
		Public Limit As Integer
		Public Cancel As Boolean

		Public Sub New(ByVal Records As Integer, ByVal Limit As Integer)
			Me.Records = Records
			Me.Limit = Limit
		End Sub
	End Class
End Namespace
