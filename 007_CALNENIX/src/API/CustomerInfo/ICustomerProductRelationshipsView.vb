' Declares a read-only view that joins a product, identified by a Long ProductId and its names and
' codes, to a customer relationship whose relation, status and grade codes are ICode objects. No
' member can be set, so the view cannot change the relationship.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerProductRelationshipsView classes implement.
  ''' </summary>
  Public Interface ICustomerProductRelationshipsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductId() As Long
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CusrelationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Evaluation() As String
    ReadOnly Property RelationStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property GradeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
  End Interface
End Namespace
