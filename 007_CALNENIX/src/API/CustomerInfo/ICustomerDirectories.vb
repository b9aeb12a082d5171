' Collection contract for customer directory entries, declaring only typed Add, AddNew and
' CreateNew, with no typed indexer or Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDirectories classes implement.
  ''' </summary>
  Public Interface ICustomerDirectories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDirectory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDirectory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDirectory
  End Interface
End Namespace
