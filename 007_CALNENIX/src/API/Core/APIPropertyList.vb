' Builds a bindable list of property names for a type that App.GetAPIType resolves from the
' APIObjectName parameter. FillList reads that parameter and GetPropertiesList reflects over the
' type. The result is stored in App.CodeCache under HashKey.
Imports System.ComponentModel
Imports System.Reflection

Namespace API.Core
    <Serializable, ListBindable(True), Bindable(True)> _
    Public Class APIPropertyList
        Inherits Code

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String)
            MyBase.New(Row, ColumnName)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal APIObjectName As String)
            MyBase.New(Row, ColumnName)
            Parameters.Add("APIObjectName", APIObjectName, False)
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub FillList()

            ' With no APIObjectName parameter, nothing is stored in the cache for this HashKey.
            If Not _Parameters.Contains("APIObjectName") Then
                Return
            End If

            ' An empty name or an unresolved type makes this Nothing, and Nothing is what gets
            ' cached.
            Dim proplist As CodeList = GetPropertiesList(_Parameters("APIObjectName").Value)
            App.CodeCache.Store(HashKey, proplist)

        End Sub

        Private Function GetPropertiesList(ByVal APIObjectName As String) As IList

            If APIObjectName.Length = 0 Then
                Return Nothing
            Else
                Dim proplist As CodeList = New CodeList()
                Dim t As Type = App.GetAPIType(APIObjectName)

                If t Is Nothing Then
                    Return Nothing
                End If

                Dim propinfo As System.Reflection.PropertyInfo
                ' Type.GetProperties with no arguments returns public properties. Only those with
                ' both a getter and a setter are kept, and the name is used as both code and
                ' description, so a read-only property is skipped.
                For Each propinfo In CType(t, Type).GetProperties()
                    If propinfo.CanRead AndAlso propinfo.CanWrite Then
                        proplist.Add(propinfo.Name, propinfo.Name)
                    End If
                Next

                Return proplist
            End If

        End Function

#End Region

    End Class
End Namespace
