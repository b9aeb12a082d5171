Namespace Enumerations
  ''' <summary>
  ''' Product subsystem; the member name is the subsystem code.
  ''' </summary>
  Public Enum Subsystems
    INV
    MISC
    [SUB]
    MBR
    MTG
    XBT
    TRN
    PCK
  End Enum
End Namespace
