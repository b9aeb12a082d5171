' One stored image. It has an Int64 id, the image held as a String, read-only audit fields, and
' links to organization units and a customer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationImage classes implement.
  ''' </summary>
  Public Interface IApplicationImage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ImageId() As Int64
    ''' <summary>
    ''' BitmapImage is a String, so the image travels as text, not as a byte array.
    ''' </summary>
    Property BitmapImage() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property OrganizationUnits() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
