' Declares the typed collection of transcript customer control records.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerControls classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl
    ''' <summary>
    ''' The Fill parameters mirror the control's OrganizationId, OrganizationUnitId,
    ''' MasterCustomerId and SubCustomerId. SubCustomerId is Integer, the same type as the control's
    ''' Int32.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer)
    Overloads Function Add(Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl
    Overloads Sub Remove(item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl)
  End Interface
End Namespace
