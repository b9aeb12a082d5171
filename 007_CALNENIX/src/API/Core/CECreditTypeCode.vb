' Supplies the code list for CE credit types, read from the APP_CODE rows of type CE_CREDIT_TYPE
' in subsystem TRN. When there is exactly one parameter, it is a column reference, and it names
' PROGRAM_ID with a non-null value in the bound row, the list is narrowed to the codes linked to
' that program in TRN_PROGRAM_CE for the current org and org unit. HashKey adds the org and org
' unit whenever one parameter is set, so cached lists for different organisations stay apart.
Imports System.ComponentModel
Imports CALNENIX.Common.Functions
Imports CALNENIX.DataAccess

Namespace API.Core

    <Serializable, Bindable(True), ListBindable(True)> Public Class CECreditTypeCode
        Inherits Code

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

        Protected Overrides Sub FillList()
            Dim SQL As New System.Text.StringBuilder
            With SQL
                .Append("SELECT CODE CODE, DESCR DESCR,AccessPoint_Code FROM APP_CODE ")
                .Append(" WHERE TYPE = 'CE_CREDIT_TYPE' ")
                .Append("   AND SUBSYSTEM = 'TRN' ")
                If _Parameters IsNot Nothing AndAlso _Parameters.Count = 1 AndAlso _Parameters(0).IsColumnReference Then
                    ' The program filter applies only when the parameter value is exactly
                    ' "PROGRAM_ID" and the row holds a value there; otherwise the unfiltered list
                    ' is loaded.
                    If _Row IsNot Nothing AndAlso Not _Row.IsNull(_Parameters(0).Value) AndAlso _Parameters(0).Value = "PROGRAM_ID" Then
                        .Append("   AND CODE IN (SELECT CE_CREDIT_TYPE_CODE FROM TRN_PROGRAM_CE ")
                        .AppendFormat("            WHERE ORG_ID = {0} ", QuoteString(BusinessContext.OrgId))
                        .AppendFormat("              AND ORG_UNIT_ID = {0} ", QuoteString(BusinessContext.OrgUnitId))
                        .AppendFormat("              AND PROGRAM_ID = {0} )", QuoteString(_Row.Item(_Parameters(0).Value)))
                    End If
                End If
            End With

            ' The same SQL text goes both into the request and to Fill, with CODE as the value
            ' column and DESCR as the description column.
            Fill(New SimpleRequest("APP_CODE", _
                                   SQL.ToString, _
                                   Nothing), SQL.ToString, "APP_CODE", "CODE", "DESCR", True, False)
        End Sub

        Protected Overrides ReadOnly Property HashKey() As String
            Get
                If _Parameters.Count = 1 Then
                    Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
                Else
                    Return MyBase.HashKey
                End If
            End Get
        End Property

    End Class

End Namespace
