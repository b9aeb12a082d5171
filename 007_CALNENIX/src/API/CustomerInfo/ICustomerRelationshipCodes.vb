' Declares the typed collection of ICustomerRelationshipCode items, with indexing, add, create and
' remove over the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationshipCodes classes implement.
  ''' </summary>
  Public Interface ICustomerRelationshipCodes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelationshipCode
    ''' <summary>
    ''' Fill takes the type, code and reciprocal code as Strings, matching the String properties on
    ''' each item.
    ''' </summary>
    Overloads Sub Fill(RelationshipType As String, RelationshipCode As String, ReciprocalCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationshipCode) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRelationshipCode
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelationshipCode
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerRelationshipCode)
  End Interface
End Namespace
