' Loads active CUSTOMER_CLASS codes from App_Code whose OPTION_1 contains C or I, ordered by
' Display_Order, and caches them under HashKey. Every matching row becomes an entry. Rows tied to
' an access point the current persona lacks are kept in the list but flagged with HasPermission =
' False.
Imports System.ComponentModel
Imports System.Text

Namespace API.Core
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
<Serializable()> _
Public Class CustomerClassCodeCompanyAndIndividual
    Inherits CustomerClassCode

    Public Sub New(ByVal oBusinessContext As BusinessContext)

        MyBase.New(oBusinessContext)
        ' Only this constructor fixes the subsystem and type; the row-bound constructors take them
        ' from their arguments or leave them to the base class.
        Subsystem = "CUS"
        Type = "CUSTOMER_CLASS"
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName, oBusinessObject)

    End Sub

    Protected Overrides Sub FillList()

        Dim CodeString As String
        Dim DescrString As String
        CodeString = "Code"
        DescrString = "Descr"
        Dim oResults As CALNENIX.Interfaces.IResultSet
        Dim sSql As New StringBuilder
        Dim oCodeList As CodeList
        Dim oDataTable As DataTable
        Dim iCode As Integer = 0
        Dim oCodeRow As DataRow

        Const C_APP_CODE As String = "App_Code"

        With sSql
            .Append("select ")
            .Append(CodeString)
            .Append(", ")
            .Append(DescrString)
            .Append(",AccessPoint_Code")
            .Append(" from ")
            .Append(C_APP_CODE)
            .Append(" where ")
            ' Single quotes in Subsystem and Type are doubled before being placed inside the
            ' literal, so a value such as Ab'C is written as 'Ab''C'.
            .Append(" SUBSYSTEM = '" & Replace(Subsystem, "'", "''") & "'")
            .Append(" AND Type = '" & Replace(Type, "'", "''") & "'")
            .Append(" AND ACTIVE_FLAG = 'Y'")
            .Append(" AND (OPTION_1 LIKE '%C%' OR OPTION_1 LIKE '%I%' ) ")

            .Append(" Order By Display_Order ")
        End With

        oResults = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest(C_APP_CODE, sSql.ToString))
        oDataTable = oResults.Unpack.Tables(0)

        oCodeList = New CodeList
        For Each oCodeRow In oResults.Unpack.Tables(0).Rows
            oCodeList.Add(oCodeRow(CodeString), oCodeRow(DescrString))
            ' iCode is the index of the entry just added for this row, so it must advance exactly
            ' once per row for the flag to land on the right entry.
            If Not oCodeRow.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission(oCodeRow("AccessPoint_Code")) Then
                CType(oCodeList(iCode), CodeEntry).HasPermission = False
            End If
            iCode = iCode + 1
        Next

        iCode = 0
        [Global].App.CodeCache.Store(HashKey, oCodeList)

    End Sub

End Class
End Namespace
