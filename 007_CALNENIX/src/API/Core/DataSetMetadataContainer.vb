' Keeps one process-wide map from table name to DataSet, reachable only through a shared indexed
' property, so the private constructor means no instance is needed.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System
Imports System.Collections

Namespace API.Core

    <Serializable()> _
    Friend NotInheritable Class DataSetMetadataContainer
        Private Shared _dataSetMetadataContainer As IDictionary(Of String, DataSet) = New Dictionary(Of String, DataSet)

        Private Sub New()

        End Sub

        Public Shared Property DataSetMetadataContainer(tableName As String) As DataSet
            Get
                ' Reading a name never set throws KeyNotFoundException instead of returning
                ' Nothing; the setter adds or replaces.
                Return _dataSetMetadataContainer(tableName)
            End Get
            Set(value As DataSet)
                _dataSetMetadataContainer(tableName) = value
            End Set
        End Property
    End Class
End Namespace
