' Declares a typed collection of score rollup objects, adding element-typed indexing, adding and
' removal over the base business-object collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerScoreRollupInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerScoreRollupInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer by name, so this typed Item is reached only through a
    ''' reference of this interface type; through the base collection interface the base member
    ''' answers.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo)
  End Interface
End Namespace
