' Stand-in for PayPal.Payments.DataObjects.ExtendData of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>A named extra value of a request or a response.</summary>
  Public Class ExtendData
    Public Sub New(paramName As String, paramValue As String)
      Me.ParamName = paramName
      Me.ParamValue = paramValue
    End Sub

    Public ReadOnly Property ParamName As String
    Public ReadOnly Property ParamValue As String
  End Class
End Namespace
