' Fills a code list from a DataSet that an external folder-list call returns for the business
' object's org and unit. It then stores the list in the code cache under HashKey.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel

Imports Milerel.DataServices.Common

Namespace API.Core

<Serializable()>
<Bindable(True)>
<ListBindable(True)>
Public Class QueryCategoryCodeLookup
    Inherits Code

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(Row As DataRow, ColumnName As String)
        MyBase.New(Row, ColumnName)
    End Sub
    Public Sub New(oBusinessObject As BusinessObject)
        _BusinessObject = oBusinessObject
    End Sub
    '
    ' Implementation
    '
    Protected Overrides Sub FillList()
        Dim myDataSet As DataSet
        Dim rowcounter As Integer
        Dim oCodeList As ICodeList = Nothing
        rowcounter = 0
        myDataSet = Nothing
        ' The call fills myDataSet. The loop reads its first table, with column 0 as the code and
        ' column 1 as the description. This needs _BusinessObject to be set, as the BusinessObject
        ' constructor does.
        ThirdPartyInterfaces.BusinessObjectsInterface.GetListofWebiFolders(_BusinessObject.BusinessContext.OrgId, _BusinessObject.BusinessContext.OrgUnitId, myDataSet)
        oCodeList = New CodeList
        For Each Row As DataRow In myDataSet.Tables(0).Rows
            oCodeList.Add(Row(0), Row(1))
            rowcounter = rowcounter + 1
        Next
        rowcounter = 0
        If Not oCodeList Is Nothing Then
            App.CodeCache.Store(HashKey, oCodeList)
        End If
    End Sub 'FillList
End Class
End Namespace
