''' <summary>
''' Names and values the business rules use to fill application codes: the collection, the filter
''' properties and their values.
''' </summary>
Public NotInheritable Class CommonConstants

  Private Sub New()
  End Sub

  Public Const APPLICATION_CODES As String = "ApplicationCodes"
  Public Const SUBSYSTEM As String = "Subsystem"
  Public Const TYPE As String = "Type"
  Public Const ACTIVE_FLAG As String = "ActiveFlag"
  Public Const SUBSYSTEM_ORD As String = "ORD"
  Public Const CODE_TYPE_LINE_STATUS_REASON As String = "LINE_STATUS_REASON"
  Public Const ACTIVE_FLAG_TRUE As String = "Y"

End Class
