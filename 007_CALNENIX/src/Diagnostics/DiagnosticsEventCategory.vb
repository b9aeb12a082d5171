Namespace Diagnostics

  ''' <summary>
  ''' The area a diagnostics message comes from.
  ''' </summary>
  Public Enum DiagnosticsEventCategory
    General
    Validation
    DomainDataObjects
  End Enum

End Namespace
