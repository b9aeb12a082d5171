' Declares the collection contract for recognition household member rows, typing adding, creating
' and removing to IFundRaisingRecognitionHouseholdMemberView.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No Item or Fill is declared here, so indexing falls back to whatever the base collection
    ''' defines.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberView)
  End Interface
End Namespace
