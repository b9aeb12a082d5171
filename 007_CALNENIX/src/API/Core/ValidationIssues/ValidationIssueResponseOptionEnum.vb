' Which answers to offer: none, Yes/No, or Yes/No/Cancel.
Namespace API.Core.ValidationIssues
Public Enum ValidationIssueResponseOptionEnum
    None = 0
    YesNo = 1
    YesNoCancel = 2
End Enum
End Namespace
