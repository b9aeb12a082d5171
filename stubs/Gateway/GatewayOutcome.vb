' Stand-in gateway (not a vendor API): the three answers the local stand-in gateway gives.
Namespace CALNENIX.Stubs
  Public Enum GatewayOutcome
    Approved
    Declined
    [Error]
  End Enum
End Namespace
