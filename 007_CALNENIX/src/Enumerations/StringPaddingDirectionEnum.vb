Namespace Enumerations
  ''' <summary>
  ''' Side on which a string property value is padded to its length.
  ''' </summary>
  Public Enum StringPaddingDirectionEnum
    Left = 0
    Right = 1
    Add_Zeros = Left
    [Char] = Left
    D_Right = Right
    DesiredPlacesPadLeft = Left
    DO_PADDING = Left
    FillLeft = Left
    FromLeft = Left
    Front = Left
    FrontPadded = Left
    InsideLeft = Left
    kLeft = Left
    Leading = Left
    LeadingPadding = Left
    LeftAlign = Right
    LeftDirection = Left
    LeftFill = Left
    LeftPad = Left
    LeftPadded = Left
    LeftPadding = Left
    LeftPaded = Left
    LeftPadWithZeros = Left
    LeftSide = Left
    LeftToRight = Left
    None = Left
    On_Left = Left
    pad_before = Left
    Pad_Left = Left
    paddingOnLeft = Left
    PaddingStart = Left
    PadFront = Left
    PadLeft = Left
    PadLeftSide = Left
    PadPrefix = Left
    PostPad = Right
    Prefix = Left
    PrefixLeft = Left
    PrefixPad = Left
    Prepend = Left
    PrependShiftChars = Left
    RightAlign = Left
    RightJustified = Left
    RightJustify = Left
    RightJustifyAndPadFromLeft = Left
    RightPad = Right
    RightTruncate = Right
    StringLeft = Left
    StringPaddingLeft = Left
    StringPadLeft = Left
    ToWidthOnLeft = Left
  End Enum
End Namespace
