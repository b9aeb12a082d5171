' Typed collection of GDPR activity records that narrows the base collection's members.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerGdprActivities classes implement.
  ''' </summary>
  Public Interface ICustomerGdprActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.CustomerInfo.ICustomerGdprActivity
    ''' <summary>
    ''' Fill takes the activity id as a String, matching the type of CustomerGdprActivityId on each
    ''' activity.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerGdprActivityId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerGdprActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerGdprActivity
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerGdprActivity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerGdprActivity)
  End Interface
End Namespace
