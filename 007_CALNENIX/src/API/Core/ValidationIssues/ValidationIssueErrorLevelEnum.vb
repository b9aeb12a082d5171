' Four error levels, where Warning is 1 and Question is 2, the reverse of IssueSeverityEnum.
Namespace API.Core.ValidationIssues
Public Enum ValidationIssueErrorLevelEnum
    Information = 0
    Warning = 1
    Question = 2
    [Error] = 3
End Enum
End Namespace
