' Typed collection of ICustomerAuditSetup items with typed indexing, add, create and remove; it
' declares no Fill of its own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditSetupList classes implement.
  ''' </summary>
  Public Interface ICustomerAuditSetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAuditSetup
    ''' <summary>
    ''' Overloads keeps any same-named base members visible alongside these typed forms.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditSetup) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAuditSetup
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAuditSetup
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditSetup)
  End Interface
End Namespace
