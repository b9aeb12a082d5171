Namespace SalesForceAutomationInfo
  ''' <summary>
  ''' Commission code values shared by the sales rep rules.
  ''' </summary>
  Friend NotInheritable Class SharedCommissionInfo
    ''' <summary>
    ''' The SFA COMMISSION_SPLIT_CALC code for no split, set when a rep earns no commission.
    ''' </summary>
    Public Const CommissionSplitCalcNoneCode As String = "NONE"
  End Class
End Namespace
