' Represents one response option for an issue: a string value, an optional reference object and a
' description, all fixed at construction. Every constructor ends in the three-argument string
' form. The enum overloads first turn a StandardResponseEnum into its member name, so a response
' built from an enum and one built from the matching name hold the same value.
' StandardResponseValue maps the string back, and a value naming no enum member reads as None.
Imports System

Namespace API.Core.Validation
    <Serializable()> _
    Partial Public Class IssueResponse

        Private _Value As String
        Private _Reference As Object
        Private _Description As String


        Public Sub New(ByVal Value As StandardResponseEnum)
            ' Enum.GetName returns Nothing for a number that is not a defined member, and that
            ' Nothing becomes the stored value.
            Me.New(System.Enum.GetName(GetType(StandardResponseEnum), Value))
        End Sub

        Public Sub New(ByVal Value As String)
            Me.New(Value, Nothing, "")
        End Sub

        Public Sub New(ByVal Value As StandardResponseEnum, ByVal Reference As Object)
            Me.New(System.Enum.GetName(GetType(StandardResponseEnum), Value), Reference)
        End Sub

        Public Sub New(ByVal Value As String, ByVal Reference As Object)
            Me.New(Value, Reference, "")
        End Sub

        Public Sub New(ByVal Value As StandardResponseEnum, ByVal Reference As Object, ByVal DescriptionFormat As String, ByVal ParamArray Parameters() As Object)
            Me.New(System.Enum.GetName(GetType(StandardResponseEnum), Value), Reference, DescriptionFormat, Parameters)
        End Sub

        Public Sub New(ByVal Value As String, ByVal Reference As Object, ByVal DescriptionFormat As String, ByVal ParamArray Parameters() As Object)
            ' The description is formatted once here; Parameters are not kept.
            Me.New(Value, Reference, String.Format(DescriptionFormat, Parameters))
        End Sub

        Public Sub New(ByVal Value As StandardResponseEnum, Optional ByVal Reference As Object = Nothing, Optional ByVal Description As String = "")
            Me.New(System.Enum.GetName(GetType(StandardResponseEnum), Value), Reference, Description)
        End Sub

        Public Sub New(ByVal Value As String, ByVal Reference As Object, ByVal Description As String)
            _Value = Value
            _Reference = Reference
            _Description = Description
        End Sub

        Public ReadOnly Property Value() As String
            Get
                Return _Value
            End Get
        End Property

        Public ReadOnly Property StandardResponseValue() As StandardResponseEnum
            Get
                Try
                    ' Parsing is case-sensitive, and a numeric string parses to the member with
                    ' that number. A Nothing or unmatched value throws, and the throw is turned
                    ' into None.
                    Return CType([Enum].Parse(GetType(StandardResponseEnum), _Value), StandardResponseEnum)
                Catch ex As Exception
                    Return StandardResponseEnum.None
                End Try
            End Get
        End Property

        Public ReadOnly Property Reference() As Object
            Get
                Return _Reference
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As IssueResponse
            Get
                ' Builds a new instance on every read, so compare Empty results by Value rather
                ' than by reference.
                Return New IssueResponse(StandardResponseEnum.None)
            End Get
        End Property

    End Class
End Namespace
