' Lists the answers a validation issue can receive: the common button responses 0 through 7, then
' responses particular to one kind of issue.
Namespace API.Core.Validation
Public Enum StandardResponseEnum

    ''' <summary>
    ''' None is 0, which is also the value of an unassigned enum variable.
    ''' </summary>
    None = 0

    OK = 1

    Cancel = 2

    Yes = 3

    No = 4

    Ignore = 5

    [Continue] = 6

    Retry = 7

    ' Responses particular to one kind of issue.
    Accepted = 8
    AcknowledgeAndHide = 9
    AddNewText = 10
    AddressChangeAfterDelete = 11
    AddressProgateChange = 12
    Apply = 13
    Cancel_Escape_Abort = 14
    CancelUpdate = 15
    CustomerChange = 16
    CustomerChangeAndPropogate = 17
    CustomerChangeNoRecalculation = 18
    CustomResponse = 19
    CustomSelection_1 = 20
    ''' <summary>
    ''' Bracketed because Default is a Visual Basic keyword.
    ''' </summary>
    [Default] = 21
    Delete = 22
    Deny = 23
    DuplicatesAllowed = 24
    IssuesCollectionOK = 25
    LineContinue = 26
    LineRemove = 27
    ListSelection = 28
    No_Skip = 29
    NoButton = 30
    NoResponse = 31
    NoToAll = 32
    Override = 33
    OverrideOK = 34
    [Partial] = 35
    Proceed = 36
    ReactivateContinue = 37
    Rejected = 38
    ''' <summary>
    ''' No member holds 39; Response3 follows Rejected and takes 40.
    ''' </summary>
    Response3 = 40
    Transfer = 41
    ValueChanged = 42
    Yes_Ok_Enter_Continue = 43
    YesButton = 44
    YesToAll = 45

End Enum
End Namespace
