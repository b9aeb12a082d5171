' Lists the column names of the CUS_ADDRESS_ALIAS_VW view, read from INFORMATION_SCHEMA.COLUMNS,
' with each name used as both code and description. The list is fetched from the code cache under
' a shortened key and is queried only when that cached list is empty. It is then stored under both
' the full key and the shortened key.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace API.Core
<ListBindable(True)>
<Bindable(True)>
<Serializable()>
<TypeConverter(GetType(CodeConverter))>
Public Class ColumnNameList
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim ds As DataSet
        Dim oCodeList As CodeList
        Dim oRequestSet As Interfaces.IRequestSet = New DataAccess.RequestSet
        Dim oResultSet As Interfaces.IResultSet
        Dim key As String = Me.HashKey
        ' A HashKey of "A:B:C" splits into three parts, so the key becomes "A:B". With two or
        ' fewer parts, or an empty second part, the full HashKey is kept.
        Dim parmSubs As String() = Me.HashKey.Split(New Char() {CChar(":")})
        If parmSubs.GetUpperBound(0) > 1 AndAlso parmSubs(1).Length > 0 Then
            key = parmSubs(0) & ":" & parmSubs(1)
        End If
        oCodeList = CType(App.CodeCache.Fetch(key), CodeList)

        If oCodeList.Count = 0 Then
            Dim cSelect As New DataAccess.SelectRequest("INFORMATION_SCHEMA.COLUMNS", Nothing)
            With cSelect
                .AddTable("INFORMATION_SCHEMA.COLUMNS", "")
                .AddColumn("COLUMN_NAME")
                .AddCondition("TABLE_NAME = 'CUS_ADDRESS_ALIAS_VW'")
            End With
            oRequestSet.Add(cSelect)
            oResultSet = App.GetData(oRequestSet)
            ds = oResultSet.Unpack()
            For Each dr As DataRow In ds.Tables("INFORMATION_SCHEMA.COLUMNS").Rows
                If Not dr.IsNull("COLUMN_NAME") Then
                    oCodeList.Add(CStr(dr.Item("COLUMN_NAME")), CStr(dr.Item("COLUMN_NAME")))
                End If
            Next
        End If
        App.CodeCache.Store(Me.HashKey, oCodeList)
        App.CodeCache.Store(key, oCodeList)
    End Sub
End Class
End Namespace
