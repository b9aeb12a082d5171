' Groups the validation exceptions raised for property values, each derived from
' CalnenixException. Every class stores the property name and, where relevant, a limit or rule,
' and builds Message from them on each read instead of passing text to the base class.
' InvalidPropertyValueException exposes its name field to the assembly so its three subclasses can
' word their own messages around it.
Imports System.Runtime.Serialization.Formatters

Namespace Exceptions

<Serializable()> _
Public Class InvalidPropertyValueException
  Inherits CalnenixException

  ''' <summary>
  ''' Friend so that PropertyNotFoundException, ReadPropertyException and WritePropertyException can
  ''' use it in their Message overrides.
  ''' </summary>
  Friend _PropertyName As String

  Public Sub New(ByVal PropertyName As String)
    ' The base constructor is called implicitly with no arguments, so no inner exception is passed
    ' on.
    _PropertyName = PropertyName
  End Sub

  Public Sub New(ByVal PropertyName As String, ByVal ExceptionObject As Exception)
    ' The empty text handed to the base is replaced by the Message override. The call matters for
    ' the inner exception and the Error severity.
    MyBase.New("", ExceptionObject, CALNENIXExceptionSeverityLevel.Error)
    _PropertyName = PropertyName
  End Sub

  Public Overrides ReadOnly Property Message() As String
    Get
      Return "The value for " & _PropertyName & " is invalid."
    End Get
  End Property


End Class

<Serializable()> _
Public Class PropertyNotFoundException
  Inherits InvalidPropertyValueException

  Public Sub New(ByVal PropertyName As String)
    ' Has no inner-exception form, unlike the read and write variants.
    MyBase.New(PropertyName)
  End Sub

  Public Overrides ReadOnly Property Message() As String
    Get
      Return "Property " & _PropertyName & " not found"
    End Get
  End Property

End Class

<Serializable()> _
Public Class ReadPropertyException
  Inherits InvalidPropertyValueException


  ''' <summary>
  ''' The underlying exception is a required argument here and is passed on as the inner exception.
  ''' </summary>
  Public Sub New(ByVal PropertyName As String, ByVal ExceptionObject As Exception)
    MyBase.New(PropertyName, ExceptionObject)
  End Sub

  Public Overrides ReadOnly Property Message() As String
    Get
      Return "Unable to read from the " & _PropertyName & " property"
    End Get
  End Property

End Class

<Serializable()> _
Public Class WritePropertyException
  Inherits InvalidPropertyValueException


  Public Sub New(ByVal PropertyName As String, ByVal ExceptionObject As Exception)
    MyBase.New(PropertyName, ExceptionObject)
  End Sub

  Public Overrides ReadOnly Property Message() As String
    Get
      Return "Unable to write to the " & _PropertyName & " property"
    End Get
  End Property

End Class

<Serializable()> _
Public Class MinLengthException
  Inherits CalnenixException

  Private _PropertyName As String
  Private _MinLength As Integer

  Public Sub New(ByVal PropertyName As String, ByVal MinLength As Integer)
    _PropertyName = PropertyName
    _MinLength = MinLength
  End Sub

  Public ReadOnly Property PropertyName() As String
    Get
      Return _PropertyName
    End Get
  End Property

  Public ReadOnly Property MinLength() As Integer
    Get
      Return _MinLength
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' For example, MinLengthException("Zip", 5) reads "The value of Zip must be at least 5
      ' characters."
      Return "The value of " & _PropertyName & " must be at least " & _MinLength & " characters."
    End Get
  End Property

End Class

<Serializable()> _
Public Class MaxLengthException
  Inherits CalnenixException

  Private _PropertyName As String
  Private _MaxLength As Integer

  Public Sub New(ByVal PropertyName As String, ByVal MaxLength As Integer)
    _PropertyName = PropertyName
    _MaxLength = MaxLength
  End Sub

  Public ReadOnly Property PropertyName() As String
    Get
      Return _PropertyName
    End Get
  End Property

  Public ReadOnly Property MaxLength() As Integer
    Get
      Return _MaxLength
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' MaxLength is concatenated as a number. A name of Zip and a limit of 10 give "...exceeds
      ' the maximum length of 10 characters", with no closing period.
      Return "The value of " & _PropertyName & " exceeds the maximum length of " & _MaxLength & " characters"
    End Get
  End Property

End Class

<Serializable()> _
Public Class MinValueException
  Inherits CalnenixException

  Private _PropertyName As String
  Private _MinValue As Decimal

  Public Sub New(ByVal PropertyName As String, ByVal MinValue As Decimal)
    _PropertyName = PropertyName
    _MinValue = MinValue
  End Sub

  Public ReadOnly Property PropertyName() As String
    Get
      Return _PropertyName
    End Get
  End Property

  Public ReadOnly Property MinValue() As Decimal
    Get
      Return _MinValue
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' Decimal.ToString uses the current culture and keeps trailing zeros from the stored scale,
      ' so 10.50 prints as 10.50, not 10.5.
      Return "The value of " & _PropertyName & " must be at least " & _MinValue.ToString
    End Get
  End Property

End Class

<Serializable()> _
Public Class MaxValueException
  Inherits CalnenixException

  Private _PropertyName As String
  Private _MaxValue As Decimal

  Public Sub New(ByVal PropertyName As String, ByVal MaxValue As Decimal)
    _PropertyName = PropertyName
    _MaxValue = MaxValue
  End Sub

  Public ReadOnly Property PropertyName() As String
    Get
      Return _PropertyName
    End Get
  End Property

  Public ReadOnly Property MaxValue() As Decimal
    Get
      Return _MaxValue
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' Formats the Decimal the same way as MinValueException, so culture and scale affect the
      ' text here too.
      Return "The value of " & _PropertyName & " cannot be more than " & _MaxValue.ToString

    End Get
  End Property

End Class

<Serializable()> _
Public Class DateRuleException
  Inherits CalnenixException

  Private _PropertyName As String
  Private _DateRule As Enumerations.DateRuleEnum

  Public Sub New(ByVal PropertyName As String, ByVal DateRule As Enumerations.DateRuleEnum)
    _PropertyName = PropertyName
    _DateRule = DateRule
  End Sub

  Public ReadOnly Property PropertyName() As String
    Get
      Return _PropertyName
    End Get
  End Property

  Public ReadOnly Property DateRule() As Enumerations.DateRuleEnum
    Get
      Return _DateRule
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' The rule prints as its enumeration member name, or as its number when the value matches no
      ' member.
      Return "Allowable dates for " & _PropertyName & " are " & _DateRule.ToString
    End Get
  End Property

End Class

<Serializable()> _
Public Class InvalidCodeException
  Inherits CalnenixException

  Private _Value As String

  Public Sub New(Optional ByVal Value As String = "")
    ' The empty default selects the generic message below.
    _Value = Value
  End Sub

  Public ReadOnly Property Value() As String
    Get
      Return _Value
    End Get
  End Property

  Public Overrides ReadOnly Property Message() As String
    Get
      ' Both Nothing and "" compare equal to "" in VB, so either one produces the generic text.
      If _Value = "" Then
        Return "This is an invalid code."
      Else
        Return "The code " & _Value & " is invalid."
      End If
    End Get
  End Property

End Class

End Namespace
