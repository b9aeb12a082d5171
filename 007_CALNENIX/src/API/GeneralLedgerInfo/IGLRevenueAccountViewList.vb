' Declares the typed collection of IGLRevenueAccountView rows, which a five-argument Fill loads.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLRevenueAccountViewList classes implement.
  ''' </summary>
  Public Interface IGLRevenueAccountViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView
    ''' <summary>
    ''' Fill takes organization, organization unit, subsystem, revenue account and deferred account
    ''' in that order. All five are Strings, so swapping two of them still compiles.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Subsystem As String, ByVal RevenueAccount As String, ByVal DeferredAccount As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView)
  End Interface
End Namespace
