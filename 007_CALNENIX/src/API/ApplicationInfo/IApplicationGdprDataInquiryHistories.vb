' Typed collection contract whose items are data inquiry history records. It offers indexed reads,
' Add, Remove, AddNew and CreateNew.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataInquiryHistories classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataInquiryHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows returns IApplicationGdprDataInquiryHistory from collection(i) without a
    ''' cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)
  End Interface
End Namespace
