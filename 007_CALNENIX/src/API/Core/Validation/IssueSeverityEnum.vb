' Ranks validation severity from Information (0) to Error (3), with alias names that share those
' four values.
Namespace API.Core.Validation
Public Enum IssueSeverityEnum

    Information = 0

    Question = 1

    Warning = 2

    [Error] = 3

    ' The other names the areas give these levels.
    None = Information
    Info = Information
    Informational = Information
    InformationalAlert = Information
    OptionalInfo = Question
    Confirmation = Question
    Minor = Warning
    Moderate = Warning
    ''' <summary>
    ''' Aliases share values, so Serious, Critical and Error all compare equal.
    ''' </summary>
    Serious = [Error]
    Critical = [Error]
    Forbidden = [Error]
    Disaster = [Error]

End Enum
End Namespace
