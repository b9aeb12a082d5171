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
    ''' Display names (captions) of common properties, for DisplayName attributes.
    ''' </summary>
    Public NotInheritable Class FieldNames
      Public Const ActivityDate As String = "Date"
      Public Const AppealActivityCodeId As String = "Appeal Activity"
      Public Const AppealId As String = "Appeal"
      Public Const CampaignId As String = "Campaign"
      Public Const Comments As String = "Comments"
      Public Const CustomerActivityId As String = "Customer Activity Id"
      Public Const Description As String = "Description"
      Public Const Fund As String = "Fund"
      Public Const FundRaisingAppealActivityId As String = "Appeal Activity Id"
      Public Const KeyCode As String = "Key"
      Public Const LastFirstName As String = "Last First Name"
      Public Const ListCode As String = "List Code"
      Public Const MarketCode As String = "Market Code"
      Public Const MasterCustomerId As String = "Master Customer Id"
      Public Const OrganizationId As String = "Organization Id"
      Public Const OrganizationUnitId As String = "Organization Unit Id"
      Public Const SubCustomerId As String = "Sub Customer Id"

      Private Sub New()
      End Sub
    End Class

    ''' <summary>
    ''' Descriptions of common properties, for Description attributes.
    ''' </summary>
    Public NotInheritable Class FriendlyDescriptions
      Public Const ActivityDate As String = "Activity Date"
      Public Const AppealActivityCodeId As String = "Appeal Activity"
      Public Const AppealId As String = ""
      Public Const CampaignId As String = ""
      Public Const Comments As String = "Comments"
      Public Const CustomerActivityId As String = "Customer Activity Id"
      Public Const CustomerHouseholdId As String = "Customer Household Id"
      Public Const CustomerHouseholdMemberId As String = "Customer Household Member Id"
      Public Const Description As String = "Description"
      Public Const FundId As String = ""
      Public Const FundRaisingAppealActivityId As String = "Fund Raising Appeal Activity Id"
      Public Const KeyCode As String = "Key"
      Public Const LastFirstName As String = "Last First Name"
      Public Const ListCode As String = ""
      Public Const MarketCode As String = ""
      Public Const MasterCustomerId As String = "Master Customer Id"
      Public Const OrganizationId As String = "Organization Id"
      Public Const OrganizationUnitId As String = "Organization Unit Id"
      Public Const SubCustomerId As String = "Sub Customer Id"

      Private Sub New()
      End Sub
    End Class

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
