Partial Public Module Common

  ''' <summary>
  ''' Fixed values and code lookups shared by the business rules.
  ''' </summary>
  Public NotInheritable Class Constants

    ''' <summary>
    ''' Decimal places of an amount whose currency gives none.
    ''' </summary>
    Public Const CurrencyRoundDecimal As Integer = 2

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Code types (APP_CODE.TYPE) named by GetCodeValue.
    ''' </summary>
    Public NotInheritable Class Codes
      Public Const RegistrantStatus As String = "REGISTRANT_STATUS"

      Private Sub New()
      End Sub
    End Class

    ''' <summary>
    ''' The code of type CodeType whose description (or code) is Value, ignoring case; Value itself
    ''' when the type has no such code.
    ''' </summary>
    Public Shared Function GetCodeValue(ByVal CodeType As String, ByVal Value As String) As String
      Dim Filter() As CacheFilterItem = {New CacheFilterItem("Type", CodeType)}
      For Each Item As API.Core.IBusinessObject In CacheLoader.LoadBOCFromCache(GetType(API.ApplicationInfo.IApplicationCodes), Filter)
        If Utilities.StringsEqual(CStr(Item.GetPropertyValue("Type")), CodeType, True) AndAlso
          (Utilities.StringsEqual(CStr(Item.GetPropertyValue("Description")).Trim(), Value, True) OrElse
           Utilities.StringsEqual(CStr(Item.GetPropertyValue("Code")).Trim(), Value, True)) Then
          Return CStr(Item.GetPropertyValue("Code"))
        End If
      Next
      Return Value
    End Function

  End Class

End Module
