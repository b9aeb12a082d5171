' Chooses between an online report (0) and a TRS report (1).
Namespace ThirdPartyInterfaces
Public Enum ReportOption
    OnlineReport = 0
    TRSReport = 1
End Enum
End Namespace
