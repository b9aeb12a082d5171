#Region " Imports "

Imports CALNENIX.Enumerations

Namespace API.Core

#End Region

    ''' <summary>
    ''' ApplyStringPadding changes Value in place through ByRef. With the defaults, padding on the
    ''' left with "0", "42" with MaxLength 6 becomes "000042".
    ''' </summary>
    Public Interface IStringValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Public Properties "

        '**************************************************************************
        '** 
        '** MinLength  - A numeric value which specifies the minimum length 
        '**             (number of character) this property can hold.
        '** 
        '** MaxLength  - A numeric value which specifies the maximum length 
        '**             (number of character) this property can hold.
        '** 
        '** Capitalization  - A value of CapitalizationRuleEnum which specifies
        '**                  how to save the string in the database.
        '** 
        '** ValidationExpression - A string which represents a regular 
        '**                        expression used to validate the strin 
        '**                        indeed has a valid value.
        '** 
        '** PaddingDirection - A StringPaddingDirectionEnum which defines the 
        '**                    direction of enxt to add to the input string
        '**                    to meet the MinLength requirement.
        '** 
        '** PaddingCharacter - A string which is the Padding text.
        '** 
        '**************************************************************************
        Property MinLength() As Integer
        Property MaxLength() As Integer
        Property Capitalization() As CapitalizationRuleEnum
        Property ValidationExpression() As String
        Property PaddingDirection() As StringPaddingDirectionEnum
        Property PaddingPrefix() As String
        ''' <summary>
        ''' PaddingCharacter is a Char, while ApplyStringPadding takes its pad as a String that
        ''' defaults to "0".
        ''' </summary>
        Property PaddingCharacter() As Char

#End Region

#Region " Public Methods "

        '**************************************************************************
        Sub ApplyStringPadding(ByRef Value As String, _
                               ByVal MaxLength As Integer, _
                               Optional ByVal Direction As StringPaddingDirectionEnum = StringPaddingDirectionEnum.LeftPadded, _
                               Optional ByVal PadChar As String = "0", _
                               Optional ByVal Prefix As String = "")

#End Region

    End Interface

End Namespace
