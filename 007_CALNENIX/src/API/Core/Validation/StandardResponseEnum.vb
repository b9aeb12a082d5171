Namespace API.Core.Validation
''' <summary>
''' Yes is 3 here but 1 in ValidationIssueResponseEnum; convert between the two by name, not by
''' integer cast.
''' </summary>
Public Enum StandardResponseEnum

    None = 0

    OK = 1

    Cancel = 2

    Yes = 3

    No = 4

    Ignore = 5

    [Continue] = 6

    Retry = 7

End Enum
End Namespace
