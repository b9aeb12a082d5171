' Declares one procurement detail row as a business object, keyed by its own id and tied to a
' procurement, a location and an event detail, with assigned and unassigned quantities held as
' Long counts.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementDetailId() As Long
    Property FundRaisingProcurementId() As Long
    Property FundRaisingProcurementLocationId() As Long
    Property UnassignedQuantity() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The history, location, procurement and event members have getters only, so only the id
    ''' properties are writable through this interface.
    ''' </summary>
    ReadOnly Property Histories() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementHistories
    ReadOnly Property LocationInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation
    ReadOnly Property LocationName() As String
    ReadOnly Property ProcurementInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurement
    ReadOnly Property ProcurementItemName() As String
    Property FundRaisingEventDetailId() As Long
    Property AssignedQuantity() As Long
    ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
  End Interface
End Namespace
