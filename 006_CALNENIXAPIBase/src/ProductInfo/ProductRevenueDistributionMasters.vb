' Manages a product's revenue distribution masters as dated sets, each ending the day before the
' next set begins. InsertItem gives every new master the PERCENT method and a begin date from
' DefaultBeginDate. Validate calls UpdateEndDates, which sorts the collection newest first and
' clears the end dates of the latest set. It then uses SetEndDateForDistributionSet to end each
' earlier set one day before the set that follows it. Each master's revenue accounts get the same
' end date as the master.
Imports Milerel.DataServices.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Rules
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
<Serializable()>
Public Class ProductRevenueDistributionMasters
  Inherits CALNENIX.API.Generated.ProductInfo.ProductRevenueDistributionMasters

#Region " Constructors "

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

#End Region


#Region " InsertItem "

  Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As IBusinessObject)

    ' The base insert runs first, so DefaultBeginDate sees a Count that already includes the new
    ' item.
    MyBase.InsertItem(index, item)

    If item.IsNewObjectFlag Then

      With DirectCast(item, IProductRevenueDistributionMaster)
        .DistributionMethodCode = .DistributionMethodCode.List("PERCENT").ToCodeObject
        .EffectiveBeginDate = DefaultBeginDate
      End With
    End If

  End Sub


#End Region

#Region " DefaulBeginDate "
  Private ReadOnly Property DefaultBeginDate() As Date
    Get
      Dim BeginDate As Date
      BeginDate = Date.MinValue

      ' A Count of 1 means the new item is the only master, so the first master begins on the
      ' product's available date.
      If Me.Count = 1 AndAlso Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IProduct Then


        Dim oProduct As IProduct = DirectCast(Me.ParentObject, IProduct)
        BeginDate = oProduct.AvailableDate


      End If
      ' Comparing a Date with Nothing tests for the default date. So a product with no available
      ' date, and every later master, falls back to today's server date; a second master gets the
      ' server date even when the product has an available date.
      If BeginDate = Nothing Then
        BeginDate = App.ServerDateTime.Date
      End If
      Return BeginDate

    End Get
  End Property


#End Region

#Region " Rule Validation "

  Protected Overrides Function Validate() As Boolean

    'base object
    MyBase.Validate()

    ' End dates are recalculated on every validation, which also leaves the collection sorted by
    ' begin date, newest first.
    UpdateEndDates()


    Return Me.IsValid
  End Function

#End Region

#Region " Calculate the end dates from the begin dates "
  Private Sub UpdateEndDates(Optional ByVal IsDelete As Boolean = False, Optional ByVal DeletedObjectKey As String = Nothing)
    Dim CurrentBeginDate As Date
    Dim AnyChanges As Boolean
    Dim AddedItemsList As ArrayList = New ArrayList()

    ' The DataRowState values are distinct bits, so their sum asks whether any row was added,
    ' deleted or modified; if none was, the dates are left unchanged.
    AnyChanges = Me.Dataset.HasChanges(DataRowState.Added + DataRowState.Deleted + DataRowState.Modified)

    If AnyChanges = False Then Exit Sub
    Me.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)
    Dim firstItem As Boolean = False
    Dim PrevBeginDate As Date
    Dim oDistributionMaster As IProductRevenueDistributionMaster

    ' Example: begin dates D3 > D2 > D1 leave the D3 masters with no end date, end the D2 masters
    ' on D3 minus one day and the D1 masters on D2 minus one day.
    For i As Integer = 0 To Me.Count - 1

      oDistributionMaster = Me.Item(i)
      If CurrentBeginDate <> oDistributionMaster.EffectiveBeginDate Then

        ' A PrevBeginDate still at its default marks the first, latest group.
        If PrevBeginDate <> Nothing Then

          SetEndDateForDistributionSet(oDistributionMaster.EffectiveBeginDate, PrevBeginDate)
          CurrentBeginDate = oDistributionMaster.EffectiveBeginDate
          PrevBeginDate = oDistributionMaster.EffectiveBeginDate

        Else
          'This would be the first item.
          PrevBeginDate = oDistributionMaster.EffectiveBeginDate
          For Each oLatestMaster As IProductRevenueDistributionMaster In Me
            If oLatestMaster.EffectiveBeginDate = PrevBeginDate AndAlso oLatestMaster.EffectiveEndDate <> Nothing Then
              ' Each write to EffectiveEndDate is bracketed by unlocking the item and schema
              ' read-only flags and locking them again, so the field stays read-only outside this
              ' recalculation.
              oLatestMaster.ReadOnly("EffectiveEndDate") = False
              Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
              Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
              oLatestMaster.EffectiveEndDate = Nothing
              oLatestMaster.ReadOnly("EffectiveEndDate") = True
              Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
              Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True
              For Each oAccount As IProductRevenueDistribution In oLatestMaster.RevenueAccounts
                oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
                oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
                oAccount.ReadOnly("EffectiveEndDate") = False
                oAccount.EffectiveEndDate = Nothing
                oAccount.ReadOnly("EffectiveEndDate") = True
                oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
                oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True
              Next
            End If
          Next
        End If
      End If

      ' CurrentBeginDate is set after the first item so that later masters sharing its begin date
      ' are not treated as a new group.
      If i = 0 Then
        CurrentBeginDate = oDistributionMaster.EffectiveBeginDate
      End If

    Next

  End Sub


  ''' <summary>
  ''' Gives every master whose begin date equals BeginDate an end date one day before PrevBeginDate,
  ''' which is the begin date of the next later set.
  ''' </summary>
  Private Sub SetEndDateForDistributionSet(ByVal BeginDate As Date, ByVal PrevBeginDate As Date)


    For Each currentMaster As IProductRevenueDistributionMaster In Me

      With currentMaster
        If .EffectiveBeginDate = BeginDate Then
          .ReadOnly("EffectiveEndDate") = False
          Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
          Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
          .EffectiveEndDate = DateAdd(DateInterval.Day, -1, PrevBeginDate)
          .ReadOnly("EffectiveEndDate") = True
          Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
          Me.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True

          For Each oAccount As IProductRevenueDistribution In currentMaster.RevenueAccounts
            oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = False
            oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = False
            oAccount.ReadOnly("EffectiveEndDate") = False
            ' Each account copies its master's newly set end date, so the accounts end on the same
            ' day as the master.
            oAccount.EffectiveEndDate = currentMaster.EffectiveEndDate
            oAccount.ReadOnly("EffectiveEndDate") = True
            oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnInsert = True
            oAccount.Schema.Item("EffectiveEndDate").IsReadOnly.OnUpdate = True
          Next

        End If

      End With

    Next
  End Sub
#End Region

End Class
End Namespace
