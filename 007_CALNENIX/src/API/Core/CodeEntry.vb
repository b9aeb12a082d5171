' Holds one code and description pair of a CodeList, plus a permission flag that the list fill
' routines clear when the user lacks the row's access point; Code.IsValid rejects entries with
' that flag cleared.
Imports CALNENIX.Interfaces

Namespace API.Core
Public Class CodeEntry
    Implements ICodeEntry

    Private _Code As String
    Private _Description As String
    Friend HasPermission As Boolean = True


    Public Sub New()
        Me.New(String.Empty, String.Empty)
    End Sub

    Public Sub New(ByVal Code As String)
        Me.New(Code, Code)
    End Sub

    ''' <summary>
    ''' A null code becomes empty and a null description copies the code, so New CodeEntry("A",
    ''' Nothing) has description "A".
    ''' </summary>
    Public Sub New(ByVal Code As String, ByVal Description As String)
        If Code Is Nothing Then
            Me._Code = String.Empty
        Else
            Me._Code = Code
        End If
        If Description Is Nothing Then
            Me._Description = Me._Code
        Else
            Me._Description = Description
        End If
    End Sub

    Public Property Code() As String Implements ICodeEntry.Code
        Get
            Return Me._Code
        End Get
        Set(ByVal Value As String)
            Me._Code = Value
        End Set
    End Property

    Public Property Description() As String Implements ICodeEntry.Description
        Get
            Return Me._Description
        End Get
        Set(ByVal Value As String)
            Me._Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Each read returns a fresh instance, so changes made to it never reach other callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ICodeEntry
        Get
            'Returns a new empty instance for special cases.
            Return New CALNENIX.API.Core.CodeEntry
        End Get
    End Property

    ''' <summary>
    ''' Only the code is carried over; the new Code looks up its description again through its own
    ''' list.
    ''' </summary>
    Public Function ToCodeObject() As ICode Implements ICodeEntry.ToCodeObject
        Return New CALNENIX.API.Core.Code(Me._Code)
    End Function

End Class
End Namespace
