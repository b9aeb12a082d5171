' Keeps shipping account rows as effective-dated chains, one per company, subsystem and ship-via
' code. SortCollection makes each chain contiguous and newest first. Validate then runs
' CalculateEndDates, which gives each older row an end date one day before the next newer row's
' begin date and flags same-day duplicates. RemoveItem clears the end date of the row just older
' than the removed one in its chain, so that row no longer carries an end date derived from the
' removed period.
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Metadata

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' Stores collection of shipping account info details. 
  ''' </summary>
  <Serializable()> _
  Public Class GLShippingAccounts
    Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLShippingAccounts

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Fills collection with object.
    ''' </summary>
    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub
    ''' <summary>
    ''' The removed row is found in sorted order by matching its three chain keys and its begin
    ''' date, not by object identity.
    ''' </summary>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      Dim glShippingAccountBeingRemoved As IGLShippingAccount = Me(index)

      Dim sortedGLShippingAccounts As List(Of IBusinessObject) = SortCollection()
      Dim currentGLShippingAccount As IGLShippingAccount = Nothing
      Dim isSame As Boolean = True
      Dim makeEndDateNull As Boolean = False

      ' With fewer than two rows there is no neighbour to adjust, so only the base removal runs.
      If sortedGLShippingAccounts IsNot Nothing AndAlso sortedGLShippingAccounts.Count > 1 Then
        For sortedIndex As Integer = 0 To sortedGLShippingAccounts.Count - 1
          currentGLShippingAccount = CType(sortedGLShippingAccounts(sortedIndex), IGLShippingAccount)
          If currentGLShippingAccount IsNot Nothing Then
            With currentGLShippingAccount
              isSame = ((StringsEqual(glShippingAccountBeingRemoved.CompanyNumberString, .CompanyNumberString)) AndAlso
                  (StringsEqual(glShippingAccountBeingRemoved.SubsystemString, .SubsystemString)) AndAlso
                  (StringsEqual(glShippingAccountBeingRemoved.ShipViaCodeString, .ShipViaCodeString)))

              ' The flag is set only for the row that directly follows the match; if that row
              ' belongs to another chain, the removed row was the oldest in its chain and nothing
              ' is cleared.
              If makeEndDateNull AndAlso Not isSame Then
                Exit For
              ElseIf makeEndDateNull Then
                ' The end date is read-only on update, so that restriction is lifted only around
                ' SetNull.
                Schema("EffectiveEndDate").IsReadOnly.OnUpdate = False
                currentGLShippingAccount.SetNull("EffectiveEndDate")
                Schema("EffectiveEndDate").IsReadOnly.OnUpdate = True
                Exit For

              End If

              ' A row in the same chain with a different begin date resets the flag, so only the
              ' row directly after the match is touched.
              If isSame Then
                makeEndDateNull = glShippingAccountBeingRemoved.EffectiveBeginDate = .EffectiveBeginDate
              End If
            End With
          End If
        Next
      End If

      MyBase.RemoveItem(index)
    End Sub

    ''' <summary>
    ''' The base result is returned as computed; duplicates found by CalculateEndDates are reported
    ''' through their asserted issue, and end dates are recalculated even when base validation
    ''' fails.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
      Dim isValid As Boolean = MyBase.Validate()

      CalculateEndDates()
      Return isValid
    End Function


    Private Sub CalculateEndDates()
      Dim currentGLShippingAccount As IGLShippingAccount = Nothing
      Dim isSameCompany As Boolean = False
      Dim sortedGLShippingRevenuePairs As List(Of IBusinessObject)
      Dim previousCompany As String = ""
      Dim previousSubsystem As String = ""
      Dim previousShipViaCode As String = ""
      Dim previousEffectiveBeginDate As DateTime = DateTime.MinValue
      Dim duplicateCheck As Boolean = False

      sortedGLShippingRevenuePairs = SortCollection()

      If sortedGLShippingRevenuePairs.Count > 1 Then
        For index As Integer = 0 To sortedGLShippingRevenuePairs.Count - 1
          currentGLShippingAccount = CType(sortedGLShippingRevenuePairs(index), IGLShippingAccount)
          If currentGLShippingAccount IsNot Nothing Then
            With currentGLShippingAccount
              isSameCompany = ((StringsEqual(previousCompany, .CompanyNumberString)) AndAlso
                  (StringsEqual(previousSubsystem, .SubsystemString)) AndAlso
                  (StringsEqual(previousShipViaCode, .ShipViaCodeString)))

              ' Only the date part is compared, so two rows in one chain that start on the same
              ' day count as duplicates even if their times differ.
              duplicateCheck = (isSameCompany AndAlso previousEffectiveBeginDate.Date = .EffectiveBeginDate.Date)

              DuplicateGLShippingAccountEffectiveBeginDateIssue.Assert(duplicateCheck, currentGLShippingAccount, currentGLShippingAccount.EffectiveBeginDate.ToShortDateString)

              ' On a duplicate the method stops, and the end dates of later rows in the sorted
              ' list keep their earlier values.
              If duplicateCheck Then
                Exit Sub
              End If

              If isSameCompany Then
                Schema("EffectiveEndDate").IsReadOnly.OnUpdate = False
                ' Rows arrive newest first, so the previous row is the next newer period: if it
                ' begins on day 20, this row ends on day 19.
                currentGLShippingAccount.EffectiveEndDate = previousEffectiveBeginDate.AddDays(-1)
                Schema("EffectiveEndDate").IsReadOnly.OnUpdate = True
              End If

              previousCompany = .CompanyNumberString
              previousSubsystem = .SubsystemString
              previousShipViaCode = .ShipViaCodeString
              previousEffectiveBeginDate = .EffectiveBeginDate
            End With
          End If
        Next
      End If
    End Sub

    Private Function SortCollection() As List(Of IBusinessObject)
      ' New ISortPropertyInfo(3) holds four entries. Begin date must sort last so each chain's
      ' rows are adjacent, newest first.
      Dim sort() As ISortPropertyInfo = New ISortPropertyInfo(3) {}
      sort(0) = New SortPropertyInfo("CompanyNumber", Enumerations.SortDirection.Ascending)
      sort(1) = New SortPropertyInfo("Subsystem", Enumerations.SortDirection.Ascending)
      sort(2) = New SortPropertyInfo("ShipViaCode", Enumerations.SortDirection.Ascending)
      sort(3) = New SortPropertyInfo("EffectiveBeginDate", Enumerations.SortDirection.Descending)
      ' RemoveItem and CalculateEndDates both rely on this key order, and the descending date key
      ' is what makes each loop's previous row the newer one.
      Return GetSortedList(sort)
    End Function

  End Class
End Namespace
