' A read-only export view for one publication statement. It is identified by organization, unit,
' publication, statement date, issue sequence and issue date. Its properties hand out
' per-paragraph collections and view lists, one of them from the SubscriptionInfo namespace. Two
' functions return DataSets looked up by a type string.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAExportView classes implement.
  ''' </summary>
  Public Interface IBPAExportView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Every scalar and collection property here has only a getter, so callers cannot change the
    ''' view's identity or swap its collections through this interface.
    ''' </summary>
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Publication() As String
    ReadOnly Property StatementDate() As Date
    ReadOnly Property IssueSeq() As Long
    ReadOnly Property IssueDate() As Date
    ''' <summary>
    ''' The collection type names are not spelled the same way. The 12, 4, 5, 6, 8 and 9 types end
    ''' in a capital S. The 10, 3A, 3B and 3C types end in a lowercase s.
    ''' </summary>
    ReadOnly Property BPAParagraph12s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph12S
    ReadOnly Property BPAParagraph3As() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As
    ReadOnly Property BPAParagraph3Bs() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Bs
    ReadOnly Property BPAParagraph3Cs() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Cs
    ReadOnly Property BPAParagraph4s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S
    ReadOnly Property BPAParagraph5s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S
    ReadOnly Property BPAParagraph6s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S
    ReadOnly Property BPAParagraph8s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8S
    ReadOnly Property BPAParagraph9s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9S
    ReadOnly Property BPAParagraph10s() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s
    ''' <summary>
    ''' SubscriptionAuditViewList is the only member typed from the SubscriptionInfo namespace.
    ''' </summary>
    ReadOnly Property SubscriptionAuditViewList() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditViewList
    ReadOnly Property BPAParagraph91ViewList() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91ViewList
    ReadOnly Property BPAParagraph92ViewList() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92ViewList
    ReadOnly Property BPAParagraph93ViewList() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph93ViewList
    ReadOnly Property BPAParagraph94ViewList() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94ViewList
    ReadOnly Property BPAParagraph3A1ViewList() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1ViewList
    ''' <summary>
    ''' Both functions take a string named Type, bracketed because Type is a Visual Basic keyword.
    ''' They return a System.Data.DataSet rather than a typed collection.
    ''' </summary>
    Function GetTypeDetails(ByVal [Type] As String) As System.Data.DataSet
    Function GetCodeDetails(ByVal [Type] As String) As System.Data.DataSet
  End Interface
End Namespace
