Namespace Global.Milerel.DataServices.Common.Exceptions

  ''' <summary>
  ''' A query found more records than its error limit allows.
  ''' </summary>
  <Serializable()>
  Public Class QueryErrorLimitExceededException
    Inherits ApplicationException

    Public Sub New(ByVal Limit As Integer)
      MyBase.New(String.Format("The query returns more than {0} records. Narrow the search.", Limit))
    End Sub
  End Class

End Namespace
