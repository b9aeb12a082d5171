' Padding side values are None 0, Left 1 and Right 2; every other member is an alias of one of
' these three, so code comparing directions sees only those three values.
Namespace Enumerations
  ''' <summary>
  ''' Side on which a string property value is padded to its length; None (0) pads nothing.
  ''' </summary>
  Public Enum StringPaddingDirectionEnum
    Left = 1
    Right = 2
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
    ''' <summary>
    ''' LeftAlign equals Right (2), and RightAlign below equals Left (1), so the value, not the
    ''' name, decides the side.
    ''' </summary>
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
    ''' <summary>
    ''' None is 0, the default of an unset field of this type, so an unset direction pads nothing.
    ''' </summary>
    None = 0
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
