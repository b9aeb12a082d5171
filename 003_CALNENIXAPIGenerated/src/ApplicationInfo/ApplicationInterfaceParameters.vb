Namespace ApplicationInfo
  ''' <summary>
  ''' Look-ups of interface parameters (APP_INTERFACE_PARAMETER) and of their details per interface
  ''' extension, such as a payment handler's merchant (APP_INTERFACE_PARAMETER_DTL). Both tables are
  ''' read across organizations and loaded once per instance; [Global].RefreshInterfaceParameters
  ''' drops the shared instance after a save. Names match without regard to case, as the database
  ''' compares them; missing values read as empty strings.
  ''' </summary>
  Partial Public Class ApplicationInterfaceParameters

    Private _Details As CALNENIX.API.Core.IBusinessObjectCollection

    ''' <summary>
    ''' The value of one parameter of an interface, e.g. ("VANTIV", "PAYMENT HANDLER SERVER").
    ''' </summary>
    Public Function GetParamValue(InterfaceName As String, ParameterName As String) As String Implements API.ApplicationInfo.IApplicationInterfaceParameters.GetParamValue
      Return ValueOf(GetParamValues(InterfaceName), ParameterName)
    End Function

    ''' <summary>
    ''' Every parameter of an interface, keyed by parameter name.
    ''' </summary>
    Public Function GetParamValues(InterfaceName As String) As Hashtable Implements API.ApplicationInfo.IApplicationInterfaceParameters.GetParamValues
      Dim oValues As New Hashtable(StringComparer.OrdinalIgnoreCase)
      Me.Fill()
      For Each oParameter As API.ApplicationInfo.IApplicationInterfaceParameter In Me
        If SameName(oParameter.InterfaceName, InterfaceName) AndAlso Not oValues.ContainsKey(oParameter.ParameterName) Then
          oValues.Add(oParameter.ParameterName, oParameter.ParameterValue)
        End If
      Next
      Return oValues
    End Function

    ''' <summary>
    ''' The value of one detail parameter of an interface extension, e.g. ("VANTIV", merchant id,
    ''' "MERCHANT ID").
    ''' </summary>
    Public Function GetParamDetailValue(InterfaceName As String, InterfaceExt As String, ParameterName As String) As String Implements API.ApplicationInfo.IApplicationInterfaceParameters.GetParamDetailValue
      Return ValueOf(GetParamDetailValues(InterfaceName, InterfaceExt), ParameterName)
    End Function

    ''' <summary>
    ''' Every detail parameter of an interface extension, keyed by parameter name.
    ''' </summary>
    Public Function GetParamDetailValues(InterfaceName As String, InterfaceExt As String) As Hashtable Implements API.ApplicationInfo.IApplicationInterfaceParameters.GetParamDetailValues
      Dim oValues As New Hashtable(StringComparer.OrdinalIgnoreCase)
      For Each oDetail As ApplicationInterfaceParameterDetail In Details()
        If SameName(oDetail.InterfaceName, InterfaceName) AndAlso SameName(oDetail.InterfaceExt, InterfaceExt) AndAlso Not oValues.ContainsKey(oDetail.ParameterName) Then
          oValues.Add(oDetail.ParameterName, oDetail.ParameterValue)
        End If
      Next
      Return oValues
    End Function

    ''' <summary>
    ''' One detail parameter of an interface across all its extensions, keyed by extension, e.g.
    ''' ("VANTIV", "ACTIVE") gives each merchant's ACTIVE flag.
    ''' </summary>
    Public Function GetInterfaceParamDetailValues(InterfaceName As String, ParameterName As String) As Hashtable Implements API.ApplicationInfo.IApplicationInterfaceParameters.GetInterfaceParamDetailValues
      Dim oValues As New Hashtable(StringComparer.OrdinalIgnoreCase)
      For Each oDetail As ApplicationInterfaceParameterDetail In Details()
        If SameName(oDetail.InterfaceName, InterfaceName) AndAlso SameName(oDetail.ParameterName, ParameterName) AndAlso oDetail.InterfaceExt IsNot Nothing AndAlso Not oValues.ContainsKey(oDetail.InterfaceExt) Then
          oValues.Add(oDetail.InterfaceExt, oDetail.ParameterValue)
        End If
      Next
      Return oValues
    End Function

    Private Function Details() As CALNENIX.API.Core.IBusinessObjectCollection
      If _Details Is Nothing Then
        _Details = [Global].GetCollection("STARTUP", "STARTUP", GetType(API.ApplicationInfo.IApplicationInterfaceParameterDetails))
      End If
      _Details.Fill()
      Return _Details
    End Function

    Private Shared Function SameName(Value As String, Name As String) As Boolean
      Return String.Equals(Value, Name, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function ValueOf(Values As Hashtable, ParameterName As String) As String
      If ParameterName IsNot Nothing AndAlso Values.ContainsKey(ParameterName) Then Return CStr(Values(ParameterName))
      Return String.Empty
    End Function

  End Class
End Namespace
