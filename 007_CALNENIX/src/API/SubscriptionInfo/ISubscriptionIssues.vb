' Declares the typed collection of subscription issues. Beyond the base collection it creates
' issues, supplements and volumes, deletes from a starting issue, and reports start date, interval
' and next system id. The product contract's AutoCreateIssues and AutoCreateVolumes return this
' same type.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssues classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssues
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
    ReadOnly Property VolumeFirstLastIssueDateTable() As Hashtable
    Property IsAutoGeneratingIssues() As Boolean
    ''' <summary>
    ''' An omitted StartIssue passes 0, since Nothing for Integer is 0, so omitted and an explicit 0
    ''' look the same to an implementation. An omitted MailOffsetDays arrives as -1, which can be
    ''' told apart from an explicit 0.
    ''' </summary>
    Overloads Function CreateIssue(ByVal IssueDate As Date, Optional ByVal StartIssue As Integer = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal IssueDescription As String = "") As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Function CreateSupplement(ByVal SupplementForIssueNumber As Integer, ByVal SupplementIssuesDate As Date) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Function CreateVolume(ByVal VolumeNumber As Integer, ByVal IssuesPerVolume As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, ByVal VolumeStartDate As Date, ByVal NoOfVolumes As Integer, Optional ByVal MailOffsetDays As Integer = -1) As Boolean
    ''' <summary>
    ''' A call with no arguments binds to this overload, because the one above requires IssueDate.
    ''' </summary>
    Overloads Function CreateIssue() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Function GetIssueStartDate() As Date
    ''' <summary>
    ''' Returns Integer, not the IssueInterval enum that CreateVolume takes, so comparing the two
    ''' needs a conversion.
    ''' </summary>
    Function GetIssueInterval() As Integer
    ''' <summary>
    ''' Returns Long, while ISubscriptionProduct.NextSystemIssueId is Integer, so moving a value
    ''' between them is a narrowing conversion under Option Strict.
    ''' </summary>
    Function GetNextSystemIssueId() As Long
    Function DeleteIssues(ByVal StartingIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue, ByVal ProductId As Integer) As Boolean
    Function DeleteSupplements(ByVal StartingSupplement As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue, ByVal ProductId As Integer) As Boolean
    Function GetUpdateCommand() As CALNENIX.Interfaces.IRequestSet
  End Interface
End Namespace
