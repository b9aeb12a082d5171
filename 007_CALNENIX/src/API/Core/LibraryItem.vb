' Describes a loadable library assembly and keeps an ordered, keyed list of such descriptions.
' Each LibraryItem holds the file name, root namespace and layer data for one assembly. It loads
' that assembly from the application base directory the first time Assembly is read, and builds
' full type names by prefixing its root namespace. LibraryList finds an item by position, by key
' without regard to case, or by matching a type's namespace, minus its last segment, against each
' item's root namespace.
Imports System.Reflection

Namespace API.Core
    <Serializable()>
    Public Class LibraryItem
        Implements IDisposable

        Private _Key As String
        Private _RootNamespace As String
        Private _FileName As String
        Private _Assembly As Assembly
        Private _Layer As String
        Private _LayerIndex As Integer
        Private _AssemblyType As LibraryAssemblyType

        Public Sub New()

        End Sub

        Public Property Key() As String
            Get
                Return _Key
            End Get
            Set(ByVal Value As String)
                _Key = Value
            End Set
        End Property

        Public Property RootNamespace() As String
            Get
                Return _RootNamespace
            End Get
            Set(ByVal Value As String)
                ' Surrounding blanks are stripped so that FullTypeName and the exact comparison in
                ' LibraryList.GetLibrary see the bare namespace.
                _RootNamespace = Value.Trim
            End Set
        End Property

        Public Property FileName() As String
            Get
                Return _FileName
            End Get
            Set(ByVal Value As String)
                ' Trimmed because the name is joined to the base directory path when the assembly
                ' is loaded.
                _FileName = Value.Trim
            End Set
        End Property

        Public Property Layer() As String
            Get
                Return _Layer
            End Get
            Set(ByVal Value As String)
                _Layer = Value
            End Set
        End Property

        Public Property LayerIndex() As Integer
            Get
                Return _LayerIndex
            End Get
            Set(ByVal Value As Integer)
                _LayerIndex = Value
            End Set
        End Property

        Public Property LibraryType() As LibraryAssemblyType
            Get
                Return _AssemblyType
            End Get
            Set(ByVal Value As LibraryAssemblyType)
                _AssemblyType = Value
            End Set
        End Property

        Public ReadOnly Property Assembly() As Assembly
            Get

                ' Loads lazily and caches the result; if loading fails the field stays Nothing, so
                ' every later read tries again and throws again.
                If _Assembly Is Nothing Then
                    Try

                        ' The path is built from the application base directory, so a FileName
                        ' with no folder resolves next to the application.
                        Dim strAsm As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _FileName)
                        _Assembly = Reflection.Assembly.LoadFrom(strAsm)

                    Catch e As Exception
                        ' Any load failure is rewrapped with the file name and critical severity,
                        ' keeping the original exception as the inner one.
                        Throw New Exceptions.CalnenixException("Can not load assembly " & Me.FileName, e, Exceptions.CALNENIXExceptionSeverityLevel.Critical)

                    End Try
                End If
                Return _Assembly

            End Get
        End Property

        Public Function FullTypeName(ByVal strTypeName As String) As String
            ' For example, root namespace A.B and type name Foo give A.B.Foo; an unset root
            ' namespace gives .Foo.
            Return _RootNamespace & "." & strTypeName
        End Function

        ''' <summary>
        ''' Reachable from outside only through IDisposable; clears the key, namespace, file name
        ''' and cached assembly but leaves the layer values and library type unchanged.
        ''' </summary>
        Protected Overridable Sub Dispose()

            _Key = Nothing
            _RootNamespace = Nothing
            _FileName = Nothing
            _Assembly = Nothing

        End Sub

        Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
            Dispose()
        End Sub

        Public Enum LibraryAssemblyType
            Generated = 0
            Custom
        End Enum

    End Class

    <Serializable()>
    Public Class LibraryList
        Inherits CollectionBase

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As LibraryItem
            Get
                ' An index out of range yields Nothing instead of an exception.
                If nIndex >= 0 And nIndex < List.Count Then
                    Return CType(List.Item(nIndex), LibraryItem)
                End If
                Return Nothing
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strKey As String) As LibraryItem
            Get
                ' Keys match without regard to case; when keys repeat, the first item added wins.
                Dim nIndex As Integer = KeyIndex(strKey)
                If nIndex >= 0 Then
                    Return Item(nIndex)
                End If
                Return Nothing
            End Get

        End Property

        Public Sub New()
        End Sub

        Public Sub Add(ByVal oItem As LibraryItem)
            List.Add(oItem)
        End Sub

        Public Sub Remove(ByVal oItem As LibraryItem)
            List.Remove(oItem)
        End Sub

        Public Function Contains(ByVal strKey As String) As Boolean
            If KeyIndex(strKey) >= 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Linear scan that lower-cases both sides, returning the first matching position or -1
        ''' when none matches.
        ''' </summary>
        Private Function KeyIndex(ByVal strKey As String) As Integer
            Dim nCount As Integer

            For nCount = 0 To List.Count - 1
                If CType(List(nCount), LibraryItem).Key.ToLower = strKey.ToLower Then
                    Return nCount
                End If
            Next
            Return -1
        End Function

        Public Function GetLibrary(ByVal TargetType As Type) As LibraryItem
            Dim objLib As LibraryItem = Nothing
            If TargetType IsNot Nothing Then
                Dim partNamespaces As String() = Nothing
                Dim rootNamespace As String = String.Empty
                ' For a namespace A.B.C the root becomes A.B; a namespace of one or two segments
                ' leaves the root empty, so only an item whose root namespace is empty can match.
                partNamespaces = TargetType.Namespace.Split(New Char() {"."c})
                If partNamespaces.Length > 2 Then
                    rootNamespace = String.Join(".", partNamespaces, 0, partNamespaces.Length - 1)
                End If

                Dim i As Integer
                For i = 0 To List.Count - 1
                    ' Compared exactly, case included; the first match in list order is returned,
                    ' and Nothing when none matches or TargetType is Nothing.
                    If CType(List(i), LibraryItem).RootNamespace = rootNamespace Then
                        objLib = CType(List(i), LibraryItem)
                        Exit For
                    End If
                Next
            End If

            Return objLib
        End Function

    End Class

End Namespace
