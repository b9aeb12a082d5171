' Declares the typed collection of qualification method mappings.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionQualMethodMappings classes implement.
  ''' </summary>
  Public Interface ISubscriptionQualMethodMappings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping
    ''' <summary>
    ''' Fill takes four Strings in the order OrganizationId, OrganizationUnitId, OrderMethodCode,
    ''' RecordType. Because all are String, swapped arguments compile without error.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal OrderMethodCode As String, ByVal RecordType As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)
  End Interface
End Namespace
