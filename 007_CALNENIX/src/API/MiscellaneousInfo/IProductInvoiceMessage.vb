' Declares a business object that also inherits IAudit. It carries a code-valued output type, a
' Long id, a String code and text, and a subsystem with a read-only code list.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ProductInvoiceMessage classes implement.
  ''' </summary>
  Public Interface IProductInvoiceMessage
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.Core.IAudit
    Property OutputType() As CALNENIX.API.Core.ICode
    Property MessageID() As Long
    Property MessageCode() As String
    Property MessageText() As String
    Property Subsystem() As String
    ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace
