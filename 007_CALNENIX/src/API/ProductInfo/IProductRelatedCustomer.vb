' Declares one customer linked to a product through a relation code. The customer is identified by
' master customer id and sub customer id, and the link carries status, grade, evaluation, a time
' offset and a duration, plus abstract-submission fields. The relation, status, grade, abstract
' version and relation category codes are ICode values with no String twins in this contract.
' Customer and Product expose the two sides as read-only objects, and SetFieldsReadOnly returns a
' Boolean.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedCustomer classes implement.
  ''' </summary>
  Public Interface IProductRelatedCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CusRelationCode() As CALNENIX.API.Core.ICode
    Property RelationStatusCode() As CALNENIX.API.Core.ICode
    Property GradeCode() As CALNENIX.API.Core.ICode
    Property Evaluation() As String
    ''' <summary>
    ''' StartTimeOffset and Duration are Integers, and this contract states no unit for them.
    ''' </summary>
    Property StartTimeOffset() As Integer
    Property Duration() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property AbstractVersionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property IsCusRelationCodeValid() As Boolean
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property LabelName() As String
    Property Subsystem() As String
    Property AbstractSubmissionId() As Long
    Property AbstractSubmissionAuthorId() As Long
    Property PresentingAuthorFlag() As Boolean
    Property PresentingTitle() As String
    Property AbstractId() As Long
    Property WebEnabled() As Boolean
    Property CusRelationCategoryCode() As CALNENIX.API.Core.ICode
    Function SetFieldsReadOnly() As Boolean
  End Interface
End Namespace
