Namespace API.Core.Validation
''' <summary>
''' These are ordered by severity. ValidationIssueErrorLevelEnum gives Question and Warning swapped
''' values, so never cast between the two enums by integer.
''' </summary>
Public Enum IssueSeverityEnum

    Information = 0

    Question = 1

    Warning = 2

    [Error] = 3

End Enum
End Namespace
