' Distinguishes a custom report (0) from a base report (1).
Namespace ThirdPartyInterfaces
Public Enum ReportType
    CustomReport = 0
    BaseReport = 1
End Enum
End Namespace
