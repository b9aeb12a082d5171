' Supplies a lookup list of recognition structures from FND_Recognition_Structure, pairing each
' structure code with its description. It can be created from a business context alone, or bound
' to a column of a data row with its business object. FillList selects distinct code and
' description pairs and orders them. It turns each stored parameter into a filter on the structure
' table, then passes the request to Fill using the Code and Description aliases.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
namespace API.Core
    <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ComponentModel.ListBindable(True)> _
    Public Class FndRecognitionStructure
        Inherits Code

#Region " Class Level Constants "
        Private Const C_TABLE_NAME As String = "FND_Recognition_Structure"
        Private Const C_TABLE_ALIAS As String = "FND_Recognition_Structure"
        ''' <summary>
        ''' The structure column is renamed Code in the result, and Fill looks it up under that
        ''' alias.
        ''' </summary>
        Private Const C_VALUE_MEMBER_NAME As String = "Recognition_Structure"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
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
        ''' Distinct structure and description pairs, so a structure repeated with the same
        ''' description appears once. Ordered by description, then code, for a stable order among
        ''' equal descriptions.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)
            With r
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With
                ' Distinct applies to the code and description pair, so one structure stored with
                ' two different descriptions still gives two entries.
                .Distinct = True

                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
                .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

                For Each oParameter As ICodeParameter In _Parameters
                    ' Filters the column named by the parameter Name, using the row value from the
                    ' column named by its Value.
                    If oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, _Row(oParameter.Value)))
                    Else
                        ' Parameters that are not row-bound filter the column named by Name to the
                        ' literal Value; for example, Name Recognition_Structure with Value S1
                        ' keeps only structure S1.
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value))
                    End If
                Next

            End With


            Me.Fill(r, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
        End Sub
    End Class
End Namespace
