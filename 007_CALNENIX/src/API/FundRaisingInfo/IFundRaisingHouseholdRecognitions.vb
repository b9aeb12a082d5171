' Declares a typed collection of IFundRaisingHouseholdRecognition items with add, create and
' remove members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingHouseholdRecognitions classes implement.
  ''' </summary>
  Public Interface IFundRaisingHouseholdRecognitions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides every base Item, so the default indexer returns the typed recognition.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition
    ''' <summary>
    ''' Overloads hides only by signature, so base members of the same name with other parameters
    ''' stay reachable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition)
  End Interface
End Namespace
