' Supplies a lookup list of teams from FND_Team, each entry pairing a team code with its
' description. It can be created from a business context alone, or bound to a column of a data row
' together with its business object. FillList selects both columns, orders them, adds one filter
' for each stored parameter and passes the request to Fill.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
    <Serializable(), Bindable(True), TypeConverter(GetType(CodeConverter)), ComponentModel.ListBindable(True)> _
    Public Class FndTeam
        Inherits Code

#Region " Class Level Constants "
        Private Const C_TABLE_NAME As String = "FND_Team"
        Private Const C_TABLE_ALIAS As String = "FND_Team"

        ''' <summary>
        ''' FillList and Fill use the literals Team and Description rather than these constants, so
        ''' changing a constant alone does not change the query.
        ''' </summary>
        Private Const C_VALUE_MEMBER_NAME As String = "Team"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Team"
        Private Const C_DISPLAY_MEMBER_NAME As String = "Description"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

#End Region

#Region " Shared Methods "

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)

        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#End Region

        ''' <summary>
        ''' Team list ordered by description, then team code. Unlike the other lists, the code
        ''' column keeps the name Team, and Fill is told so.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)
            With r
                ' No Distinct is set on this request, so a team that appears in several rows shows
                ' up once per row.
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add("Team", "Team")
                    .ResultColumns.Add("Description", "Description")
                End With

                .OrderByColumns.Add(C_TABLE_NAME, "Description", True)
                .OrderByColumns.Add(C_TABLE_NAME, "Team", True)


                For Each oParameter As ICodeParameter In _Parameters
                    ' Filters the column named by the parameter Name, using the row value from the
                    ' column named by its Value.
                    If oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, _Row(oParameter.Value)))
                    Else
                        ' Parameters that are not row-bound filter the column named by Name to the
                        ' literal Value; for example, Name Team with Value T1 keeps only that
                        ' team.
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value))
                    End If
                Next

            End With


            Me.Fill(r, C_TABLE_NAME, "Team", "Description", True, False)
        End Sub
    End Class
End Namespace
