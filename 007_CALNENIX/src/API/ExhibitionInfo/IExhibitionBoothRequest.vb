' Sets out one booth request: the exhibitor's master and sub ids, the product, the requested booth
' number, type and size, length and width, a priority and request date, comments, and audit fields
' plus a concurrency id that callers can only read.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionBoothRequest classes implement.
  ''' </summary>
  Public Interface IExhibitionBoothRequest
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ExhibitionBoothRequestId() As Long
    Property ProductId() As Long
    ''' <summary>
    ''' Location and booth type each appear twice, once as an ICode and once as a separate String
    ''' property.
    ''' </summary>
    Property Location() As CALNENIX.API.Core.ICode
    Property LocationString() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property BoothNumber() As String
    Property BoothTypeCode() As CALNENIX.API.Core.ICode
    Property BoothTypeCodeString() As String
    Property BoothSize() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Priority() As Integer
    Property RequestDate() As DateTime
    Property Comments() As String
    Property Length() As Decimal
    Property Width() As Decimal
  End Interface
End Namespace
