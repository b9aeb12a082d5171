' Typed collection of matching-gift plans that narrows the base collection's members.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFundRaisingMatchingGiftPlans classes implement.
  ''' </summary>
  Public Interface ICustomerFundRaisingMatchingGiftPlans
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan
    ''' <summary>
    ''' Fill takes a single plan id, a Long of the same type as
    ''' CustomerFundRaisingMatchingGiftPlanId on each plan.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerFundRaisingMatchingGiftPlanId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan)
  End Interface
End Namespace
