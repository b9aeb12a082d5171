' Builds a code list from the names of the UploadResourceType enumeration, using each name as both
' its code and its description, and stores the list in the shared code cache under this lookup's
' HashKey. FillList never adds a blank entry; a subclass can override Fill or call it with True to
' put an empty code first.
Imports System.ComponentModel
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace API.Core

    <Serializable, Bindable(True), ListBindable(True)> _
    <TypeConverter(GetType(CodeConverter))> Public Class UploadResourceTypeLookup
        Inherits Code
        Public Sub New(oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)

        End Sub
        Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
        Protected Overrides Sub FillList()
            Fill(False)
        End Sub
        Protected Overridable Sub Fill(addBlank As Boolean)

            Dim lc As New CodeList
            If addBlank Then
                lc.Add(String.Empty, String.Empty)
            End If
            Dim Validresources = [Enum].GetNames(GetType(UploadResourceType))
            For Each resourceString As String In Validresources

                lc.Add(resourceString, resourceString)

            Next

            App.CodeCache.Store(HashKey, lc)
        End Sub
    End Class

End Namespace
