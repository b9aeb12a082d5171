' Typed collection of ICustomerCertification items with typed indexing, add, create and remove,
' and no Fill of its own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCertifications classes implement.
  ''' </summary>
  Public Interface ICustomerCertifications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCertification
    ''' <summary>
    ''' Overloads leaves any same-named base-interface members visible next to these typed ones.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCertification) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCertification
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCertification
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCertification)
  End Interface
End Namespace
