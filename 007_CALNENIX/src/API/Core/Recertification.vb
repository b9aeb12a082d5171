' Lists certification codes of type RECERTIFICATION whose enrollment expiration is unset or falls
' on or after the server's current date. FillList writes the SQL text directly and runs it through
' App.GetData. It copies each row's code and description into a new CodeList and stores it in
' App.CodeCache under the inherited HashKey. Instance parameters and the business context play no
' part in this query.
Imports System.Text
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common

Namespace API.Core

    <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.TypeConverterAttribute(GetType(CodeConverter))> _
    Public Class Recertification
        Inherits Code

#Region " Constructors "
        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            Me._BusinessObject = oBusinessObject
        End Sub
#End Region

        Protected Overrides Sub FillList()
            Dim oCodeList As CodeList
            Dim oRow As DataRow
            Dim rs As IResultSet
            Dim dt As DataTable
            Dim strcd, strdesc As String

            Dim oStringBuilder As StringBuilder = New StringBuilder
            strcd = "Certification_Code"
            strdesc = "Description"

            Dim sTable As String = "CRT_CERTIFICATION"
            oStringBuilder.Append("select ")
            oStringBuilder.Append(strcd)
            oStringBuilder.Append(", ")
            oStringBuilder.Append(strdesc)
            oStringBuilder.Append(" from ")
            oStringBuilder.Append(sTable)
            oStringBuilder.Append(" where ")
            oStringBuilder.Append(" CERTIFICATION_TYPE_CODE ='RECERTIFICATION' AND ")
            ' The date is App.ServerDateTime truncated to the day and formatted by
            ' InvariantDateFormat, so an expiration equal to today still qualifies.
            oStringBuilder.Append(" ( ENROLLMENT_EXPIRATION_DATE IS NULL OR ENROLLMENT_EXPIRATION_DATE >= '" & Common.Functions.InvariantDateFormat(App.ServerDateTime.Date) & "')")

            rs = App.GetData(New SimpleRequest(sTable, oStringBuilder.ToString(), Nothing))

            dt = rs.Unpack.Tables(0)
            oCodeList = New CodeList

            For Each oRow In rs.Unpack.Tables(0).Rows
                ' Descriptions are copied as they are, without the length cut used elsewhere.
                oCodeList.Add(oRow(strcd), oRow(strdesc))
            Next

            App.CodeCache.Store(HashKey, oCodeList)

        End Sub

    End Class

End Namespace
