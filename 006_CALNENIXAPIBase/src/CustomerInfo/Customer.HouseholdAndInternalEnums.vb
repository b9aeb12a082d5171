' Extends the generated customer with a household lookup and two lazily cached related objects.
' FillHouseholdDetails joins the customer's active household membership to its household and
' stores the household name and ID in private fields. A flag ensures that this query runs at most
' once per instance. HouseholdInfo loads its record by HouseholdID, and CRM360ScoreMultiplier
' loads the whole multiplier collection. Each caches its object only when exactly one record comes
' back.
Option Strict On
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.EmailListInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Extensions
Imports CALNENIX.API.SalesOrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Logic
Imports CALNENIX.SqlObjects

Namespace CustomerInfo
  Partial Public Class Customer
    Inherits Generated.CustomerInfo.Customer

  ''' <summary>
  ''' Real record types use 0 to 3, and Unknown sits outside that range at -1.
  ''' </summary>
  Private Enum InternalRecordTypeEnum As Integer
    Individual = 0
    Company = 1
    Committee = 2
    Subgroup = 3
    Unknown = -1
  End Enum

  Private Enum CommitteeMembershipEnum As Integer
    Past = 0
    Current = 1
    Future = 2
  End Enum
#Region "Properties"

#Region "Private Variables"
#End Region

    ''' <summary>
  ''' populates the household name and id from the Household table (if
  ''' defined)
  ''' </summary>
  Private Sub FillHouseholdDetails()
    ' The flag is set after this If even when householding is off, so enabling householding later
    ' will not run the query for an existing object.
    If App.ApplicationRuntimeParameters.UseHouseholding AndAlso Not _FillHouseholdDetailFlag Then

      Dim selectRequest As ISelectRequest = New SelectRequest("CUS_HH_Member")

      'setup query
      With selectRequest
        .Tables.Add("CUS_HH_Member")
        .Tables.Add("CUS_Household")

        .Tables("CUS_Household").ResultColumns.Add("CUS_Household_ID")
        .Tables("CUS_Household").ResultColumns.Add("Household_Name")

        ' Because this is an inner join, a membership row with no matching household returns
        ' nothing, and the fields are then cleared.
        .TableJoins.Add(New TableJoin("CUS_HH_Member_join", "CUS_HH_Member", "CUS_Household", JoinType.InnerJoin))
        With .TableJoins("CUS_HH_Member_join")
          .ColumnJoins.Add(New ColumnJoin("CUS_Household_ID", "CUS_Household_ID"))
        End With

        .Parameters.Add(New ParameterItem("CUS_HH_Member", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
        .Parameters.Add(New ParameterItem("CUS_HH_Member", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))
        ' Only active memberships match; if several rows come back, only the first row's values
        ' are kept.
        .Parameters.Add(New ParameterItem("CUS_HH_Member", "Active_Flag", "Active_Flag", "Y"))

      End With

      'execute query
      Dim result As IQueryResult = App.Execute(selectRequest)

      ' A failed query or an empty result sets both fields to empty strings, so no earlier values
      ' remain.
      If result.Success AndAlso result.DataSet IsNot Nothing AndAlso
         result.DataSet.Tables.Count > 0 AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then

        'save results now
        _HouseholdName = result.DataSet.Tables(0).Rows(0).Item("Household_Name").ToString()
        _HouseholdID = result.DataSet.Tables(0).Rows(0).Item("CUS_Household_ID").ToString()

      Else

          'clear out name
          _HouseholdName = ""
          _HouseholdID = ""

      End If

    End If
    _FillHouseholdDetailFlag = True
  End Sub

  Public Overrides ReadOnly Property HouseholdInfo As ICustomerHousehold
    Get
      ' Nothing is cached unless the fill returns exactly one record, so a miss leaves the field
      ' Nothing and repeats the fill on the next access.
      If _HouseholdInfo Is Nothing _
         AndAlso Not String.IsNullOrEmpty(HouseholdID) Then

        Dim newHouseholdInfo = DirectCast(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerHouseholds"), ICustomerHouseholds)
        newHouseholdInfo.Fill(HouseholdID)
        If newHouseholdInfo.Count = 1 Then
          _HouseholdInfo = newHouseholdInfo(0)
        End If
      End If
      Return _HouseholdInfo
    End Get
  End Property

  Public Overrides ReadOnly Property CRM360ScoreMultiplier As ICustomerCRM360ScoreMultiplier
    Get
      If _CRM360ScoreMultiplier Is Nothing Then
        'fill from Customer360ScoreMultiplier table
        Dim coll = DirectCast(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerCRM360ScoreMultipliers"), ICustomerCRM360ScoreMultipliers)
        ' With no filter, Fill loads every multiplier row; zero rows or two rows both leave the
        ' result Nothing, and the next access retries.
        coll.Fill()

        If coll.Count = 1 Then
          _CRM360ScoreMultiplier = coll(0)
        End If
      End If
      Return _CRM360ScoreMultiplier
    End Get
  End Property


#End Region
End Class
End Namespace
