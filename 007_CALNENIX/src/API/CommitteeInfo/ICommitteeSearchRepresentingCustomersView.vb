' Declares a read-only row for a customer found by a representing-customer search for committees:
' its identifiers, class code, names, record type, location and primary email. Unlike the
' nomination view, SubCustomerId here is a String.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeSearchRepresentingCustomersView classes implement.
  ''' </summary>
  Public Interface ICommitteeSearchRepresentingCustomersView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property CustomerClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ClassCodeDescription() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property SearchName() As String
    ReadOnly Property RecordType() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PrimaryEmailAddress() As String
  End Interface
End Namespace
