' Defines the collection of recognition structures, adding Overloads of Add, AddNew and Remove
' typed to IFundRaisingRecognitionStructure, plus a CreateNew of that type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionStructures classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The three Fill arguments match the OrganizationId, OrganizationUnitId and
    ''' RecognitionStructure properties of the item interface.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal RecognitionStructure As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
  End Interface
End Namespace
