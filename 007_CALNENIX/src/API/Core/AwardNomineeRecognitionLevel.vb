' Builds the list of active award recognition-level codes that are linked to program recognition
' rows, and exposes it as a bindable code list. FillList starts from a fixed join as SQL text and
' adds one AND clause for each parameter. It runs the text through App.GetData, turns each row
' into a code/description pair, and stores the list in App.CodeCache under HashKey. The AwardId
' constructor is the only shown place that seeds a parameter.
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports System.Text
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess

Namespace API.Core

    <Serializable(), ComponentModel.TypeConverterAttribute(GetType(CodeConverter)), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
    Public Class AwardNomineeRecognitionLevel
        Inherits Code

#Region " Constructors "
        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal AwardId As Int64)
            MyBase.New(oBusinessContext)
            ' AWARD_ID is added as a literal (third argument False), so FillList quotes the id
            ' itself instead of reading a row field.
            _Parameters.Add("AWARD_ID", AwardId, False)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            Me._BusinessObject = oBusinessObject
        End Sub
#End Region

#Region "Public Methods"
        Protected Overrides Sub FillList()
            Dim oCodeList As CodeList
            Dim oRow As DataRow
            Dim rs As IResultSet
            Dim dt As DataTable
            Dim strcd, strdesc As String

            Dim oStringBuilder As StringBuilder = New StringBuilder
            strcd = "CODE"
            strdesc = "DESCR"

            Dim sTable As String = "AWD_PROGRAM_RECOGNITION"
            oStringBuilder.Append("SELECT AC.CODE, AC.DESCR FROM APP_CODE AC INNER JOIN AWD_PROGRAM_RECOGNITION APR ON AC.SUBSYSTEM='AWD' AND AC.TYPE='RECOGNITION_LEVEL' AND AC.CODE = APR.RECOGNITION_LEVEL_CODE WHERE AC.ACTIVE_FLAG='Y' ")

            For Each cp As ICodeParameter In _Parameters
                ' A column reference whose row field is present filters on that field's value.
                ' Anything else falls through and filters on the parameter's raw Value, including
                ' a column reference with no row or a null field.
                If cp.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(cp.Value) Then
                    oStringBuilder.AppendFormat(" AND {0}={1} ", cp.Name, Common.Functions.QuoteString(_Row(cp.Value)))
                Else
                    oStringBuilder.AppendFormat(" AND {0}={1} ", cp.Name, Common.Functions.QuoteString(cp.Value))
                End If
            Next

            oStringBuilder.AppendFormat(" Order by SORT_ORDER")

            rs = App.GetData(New SimpleRequest(sTable, oStringBuilder.ToString(), Nothing))

            dt = rs.Unpack.Tables(0)
            oCodeList = New CodeList

            For Each oRow In dt.Rows
                ' Descriptions of 80 characters or more are cut to their first 80 and get ' ...'
                ' appended. For example, an 85-character description becomes 84 characters, and
                ' one of exactly 80 still gains the marker.
                If oRow(strdesc).ToString.Length >= 80 Then
                    oCodeList.Add(oRow(strcd), oRow(strdesc).ToString.Substring(0, 80) & " ...")
                Else
                    oCodeList.Add(oRow(strcd), oRow(strdesc))
                End If
            Next

            App.CodeCache.Store(HashKey, oCodeList)

        End Sub

#End Region

    End Class

End Namespace
