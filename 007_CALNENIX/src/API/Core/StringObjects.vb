' Stores pairs of strings in a serializable collection and finds a pair by matching both values at
' once, ignoring case.
Imports System.Collections.ObjectModel

Namespace API.Core
    <Serializable()> _
    Public Class StringObject

        Private _strValue1 As String
        Private _strValue2 As String

        ''' <summary>
        ''' The parameterless form starts both values as empty strings.
        ''' </summary>
        Sub New()
            Me.New("", "")
        End Sub

        Sub New(ByVal strVal1 As String, ByVal strVal2 As String)
            _strValue1 = strVal1
            _strValue2 = strVal2
        End Sub

        Public Property Value1() As String
            Get
                Return _strValue1
            End Get
            Set(ByVal value As String)
                _strValue1 = value
            End Set
        End Property

        Public Property Value2() As String
            Get
                Return _strValue2
            End Get
            Set(ByVal value As String)
                _strValue2 = value
            End Set
        End Property

    End Class


    <Serializable()> _
    Public Class StringObjects
        Inherits Collection(Of StringObject)

        ''' <summary>
        ''' A linear scan that compares both values ignoring case and returns the first match, or
        ''' Nothing if none matches. With duplicate pairs, only the earliest added is found.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal strVal1 As String, ByVal strVal2 As String) As StringObject
            Get
                Dim olObject As StringObject
                For Each olObject In Me
                    If olObject.Value1.ToLower = strVal1.ToLower AndAlso olObject.Value2.ToLower = strVal2.ToLower Then
                        Return olObject
                    End If
                Next
                Return Nothing
            End Get
        End Property

    End Class
End Namespace
