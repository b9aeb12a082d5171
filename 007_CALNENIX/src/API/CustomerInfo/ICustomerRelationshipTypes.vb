' Declares the typed collection of ICustomerRelationshipType items, with a typed Add, CreateNew
' and a shadowing default Item indexer. It declares no AddNew or Remove of its own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationshipTypes classes implement.
  ''' </summary>
  Public Interface ICustomerRelationshipTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationshipType) As Integer
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelationshipType
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelationshipType
  End Interface
End Namespace
