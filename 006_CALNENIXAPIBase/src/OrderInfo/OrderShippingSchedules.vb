' Holds an order's shipping schedules, each applying by weight or by cost over a
' LowLimit..HighLimit band from a begin date. Validate rewrites the end dates from the begin-date
' order and then raises issues for a begin date that mixes the two modes and for same-date,
' same-mode bands that intersect. CreateNewDetail adds a schedule dated today on the server, but
' if active schedules of the other mode exist it asserts SchedulesAlreadyExistIssue and adds
' nothing unless that issue carries a Yes response.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports System.ComponentModel
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
  ''' <summary>Base/Derived class for OrderShippingSchedules</summary>
  <Serializable()>
  Public Class OrderShippingSchedules
    Inherits Generated.OrderInfo.OrderShippingSchedules

    '''<summary>Deserializing Constructor</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    '''<summary>Serializing Constructor</summary>
    Public Sub New()
      'The base class' constructor automatically gives this newly created collection a set of keys
      'matching its primary key (column names) as listed in the data dictionary
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Scans every pair of non-deleted rows and returns True at the first pair that shares a
    ''' calendar begin date but differs in ScheduleByWeight.
    ''' </summary>
    Private Function HasSameBeginDates() As Boolean
      Dim oChildOrderSchedule1 As Generated.OrderInfo.OrderShippingSchedule
      Dim oChildOrderSchedule2 As Generated.OrderInfo.OrderShippingSchedule

      For Each oChildOrderSchedule1 In Me
        If oChildOrderSchedule1.SourceRow.RowState <> DataRowState.Deleted Then
          For Each oChildOrderSchedule2 In Me
            If oChildOrderSchedule1 IsNot oChildOrderSchedule2 AndAlso oChildOrderSchedule2.SourceRow.RowState <> DataRowState.Deleted Then
              With oChildOrderSchedule1
                If .EffectiveBeginDate.Date = oChildOrderSchedule2.EffectiveBeginDate.Date AndAlso _
                   oChildOrderSchedule2.ScheduleByWeight <> .ScheduleByWeight Then

                  Return True
                End If
              End With
            End If
          Next
        End If
      Next

      Return False
    End Function

    ''' <summary>
    ''' Limits are inclusive, so bands 0-10 and 10-20 overlap at 10, while 0-10 and 11-20 do not.
    ''' </summary>
    Private Function DoesRangeOverlap() As Boolean
      Dim oChildOrderSchedule1 As Generated.OrderInfo.OrderShippingSchedule
      Dim oChildOrderSchedule2 As Generated.OrderInfo.OrderShippingSchedule

      For Each oChildOrderSchedule1 In Me
        If oChildOrderSchedule1.SourceRow.RowState <> DataRowState.Deleted Then
          For Each oChildOrderSchedule2 In Me
            If oChildOrderSchedule1 IsNot oChildOrderSchedule2 AndAlso oChildOrderSchedule2.SourceRow.RowState <> DataRowState.Deleted Then
              With oChildOrderSchedule1
                If .EffectiveBeginDate.Date = oChildOrderSchedule2.EffectiveBeginDate.Date AndAlso _
                   oChildOrderSchedule2.ScheduleByWeight = .ScheduleByWeight AndAlso _
                   oChildOrderSchedule2.LowLimit <= .HighLimit AndAlso _
                   oChildOrderSchedule2.HighLimit >= .LowLimit Then

                  Return True
                End If
              End With
            End If
          Next
        End If
      Next

      Return False
    End Function

    Private Sub UpdateEffectiveEndDate()
      Dim prevBeginDate As Date = Nothing
      Dim EffectiveEndDate As Date = Date.MinValue
      Dim bFirstRecord As Boolean = True
      Dim oChildOrderShipSchedule As Generated.OrderInfo.OrderShippingSchedule

      ' Sorts the collection itself, newest first, and writes end dates straight into the
      ' EFFECTIVE_END_DATE column of each SourceRow.
      Me.Sort("EffectiveBeginDate", ListSortDirection.Descending)
      For Each oChildOrderShipSchedule In Me
        If oChildOrderShipSchedule.SourceRow.RowState <> DataRowState.Deleted Then
          If bFirstRecord Then
            prevBeginDate = oChildOrderShipSchedule.EffectiveBeginDate
            EffectiveEndDate = Date.MinValue
            bFirstRecord = False
          End If

          ' A row on a new date ends the day before the previous begin date, and rows that share
          ' the previous date keep its end date; begin dates on days 20, 20 and 10 give empty,
          ' empty and day 19.
          If prevBeginDate.Date <> oChildOrderShipSchedule.EffectiveBeginDate.Date Then
            EffectiveEndDate = DateAdd(DateInterval.Day, -1, prevBeginDate)
          End If

          ' Date.MinValue marks the newest date group, which is stored as a database null, making
          ' it open-ended.
          If EffectiveEndDate = Date.MinValue Then
            oChildOrderShipSchedule.SourceRow("EFFECTIVE_END_DATE") = DBNull.Value
          Else
            oChildOrderShipSchedule.SourceRow("EFFECTIVE_END_DATE") = EffectiveEndDate
          End If

          prevBeginDate = oChildOrderShipSchedule.EffectiveBeginDate
        End If
      Next
    End Sub

    ''' <summary>
    ''' True when any non-deleted, active row has ScheduleByWeight equal to FlagToCheck; otherwise
    ''' the function ends without Return and yields False.
    ''' </summary>
    Private Function SchedulesAlreadyExist(ByVal FlagToCheck As Boolean) As Boolean
      Dim bRetVal As Boolean = False
      Dim mChildOrdShipSched As IOrderShippingSchedule

      For Each mChildOrdShipSched In Me
        If CType(mChildOrdShipSched, IBusinessObject).ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso _
           mChildOrdShipSched.ActiveFlag AndAlso _
           mChildOrdShipSched.ScheduleByWeight = FlagToCheck Then

          Return True
        End If
      Next

    End Function

    Protected Overrides Function Validate() As Boolean
      MyBase.Validate()

      ' Runs on every validation, overwriting any end dates already in the rows before the overlap
      ' checks read them.
      Me.UpdateEffectiveEndDate()
      SameBeginDateIssue.Assert(Me.HasSameBeginDates(), Me)
      RangeOverlapIssue.Assert(Me.DoesRangeOverlap(), Me)
      Return Me.IsValid
    End Function

    Public Overrides Function CreateNewDetail(ByVal ShipViaCode As String, ByVal CountryCode As String, ByVal ScheduleByWeight As Boolean) As IOrderShippingSchedule
      Dim oOrdShipSchedule As IOrderShippingSchedule = Nothing
      Dim sShipSchedFlg As String = String.Empty
      Dim bAddNew As Boolean = True

      ' Active schedules of the opposite mode block the add. The issue is asserted, fetched by its
      ' key and removed whether or not it was answered; only a Yes response lets the add proceed.
      If SchedulesAlreadyExist(Not ScheduleByWeight) Then
        'If other schedule exists ask if to change or not!
        bAddNew = False
        SchedulesAlreadyExistIssue.Assert(True, Me, ScheduleByWeight)

        Dim issue As IIssue = ValidationIssues(SchedulesAlreadyExistIssue.GetKey(Me, ScheduleByWeight))
        If issue IsNot Nothing Then
          If issue.Responded AndAlso issue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then bAddNew = True
          ValidationIssues.Remove(issue)
        End If
      End If

      'Proceed with AddNew only if
      '1] Schedules do not already Exist
      '2] Upon passing param of other Schedule (Weight/Cost) User selected Yes to Change Schedule
      If bAddNew Then
        ' When bAddNew is False, no row is created and Nothing is returned.
        oOrdShipSchedule = AddNew()
        'set the parameters from the OrderCriteria
        With oOrdShipSchedule
          .ShipViaCode = .ShipViaCode.List(ShipViaCode).ToCodeObject
          .CountryCode = .CountryCode.List(CountryCode).ToCodeObject
          ' Only the date part is kept, so the row groups by day with the others in
          ' UpdateEffectiveEndDate.
          .EffectiveBeginDate = App.ServerDateTime.Date
          .ScheduleByWeight = ScheduleByWeight
        End With
      End If


      Return oOrdShipSchedule
    End Function

  End Class'OrderShippingSchedules

End Namespace
