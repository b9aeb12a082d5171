' Defines a class-level attribute that carries four independent text values; nothing here checks
' or combines them, so each value is exactly what the code applying the attribute supplied.
Namespace API.Core.ValidationIssues
    ''' <summary>
    ''' One per issue class. Every property is optional and stays Nothing unless set.
    ''' </summary>
    <Serializable()> _
    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=False)> _
    Public Class ValidationIssueAttribute
        Inherits Attribute

        ' Description of the ValidationIssue class
        Private _Name As String
        Private _Caption As String
        Private _Message As String
        Private _Subsystem As String

        ''' <summary>
        ''' Setters accept any string, including an empty one or Nothing, without trimming or
        ''' checking it, and the same holds for the other three properties.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property Caption() As String
            Get
                Return _Caption
            End Get
            Set(ByVal Value As String)
                _Caption = Value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return _Message
            End Get
            Set(ByVal Value As String)
                _Message = Value
            End Set
        End Property

        Public Property Subsystem() As String
            Get
                Return _Subsystem
            End Get
            Set(ByVal Value As String)
                _Subsystem = Value
            End Set
        End Property

#Region " Constructors "

        ''' <summary>
        ''' With only this parameterless constructor, values are given as named arguments where the
        ''' attribute is applied, for example &lt;ValidationIssue(Name:="X", Subsystem:="Y")&gt;.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#End Region

    End Class


End Namespace
