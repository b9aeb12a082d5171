' Four responses; Yes is 1 here but 3 in StandardResponseEnum.
Namespace API.Core.ValidationIssues
Public Enum ValidationIssueResponseEnum
    None = 0
    Yes = 1
    No = 2
    [Continue] = 3
End Enum
End Namespace
