' Declares the typed collection of qualification masters. It adds read-only switching for all
' items or for a single item, and a sorted list of the data.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualMasters classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal QualificationDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
    Sub SetReadOnlyAll()
    ''' <summary>
    ''' Takes an explicit Boolean and the item to change, whereas SetReadOnlyAll takes no Boolean at
    ''' all.
    ''' </summary>
    Sub SetReadOnlyObject(ByVal blnValue As Boolean, ByVal subscriptionQualMaster As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
    ''' <summary>
    ''' The list is typed as the base IBusinessObject, so callers cast each element to reach typed
    ''' members.
    ''' </summary>
    Function GetSortedQualificationData() As List(Of CALNENIX.API.Core.IBusinessObject)
  End Interface
End Namespace
