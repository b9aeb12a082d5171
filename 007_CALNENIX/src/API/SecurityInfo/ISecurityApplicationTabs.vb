' Collection of application tabs built on IBusinessObjectCollection. It adds typed Add, AddNew,
' CreateNew and Remove, but no typed Item indexer.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplicationTabs classes implement.
  ''' </summary>
  Public Interface ISecurityApplicationTabs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add returns an Integer. Remove takes the same typed tab.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityApplicationTab) As Integer
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityApplicationTab
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityApplicationTab
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityApplicationTab)
  End Interface
End Namespace
