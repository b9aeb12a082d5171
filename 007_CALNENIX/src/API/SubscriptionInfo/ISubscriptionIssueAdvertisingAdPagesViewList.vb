' Typed collection contract for ad page view rows, narrowing Item, Add, AddNew, CreateNew and
' Remove to ISubscriptionIssueAdvertisingAdPagesView.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssueAdvertisingAdPagesViewList classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssueAdvertisingAdPagesViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView
    ''' <summary>
    ''' Takes eight values matching every row property except MediaCodeString, including both page
    ''' counts. MediaCode is passed as a String, where the row exposes it as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, OrganizationUnitId As String, ByVal MediaCode As String, ByVal ProductId As Long, ByVal IssueSeq As Long, ByVal SupplementSeq As Long, ByVal ClassifiedAdPages As Decimal, ByVal DisplayAdPages As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesView)
  End Interface
End Namespace
