' Provides the campaign code list from FND_CAMPAIGN, exposing CAMPAIGN as Code and DESCRIPTION as
' Description. FillList describes the query as a structured select request rather than SQL text.
' It turns the instance's parameters into filters, orders by description and then by code, and
' hands the request to the inherited Fill.
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core

    <Serializable()> _
    <ComponentModel.TypeConverter(GetType(CodeConverter))> _
    <ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
    Public Class CampaignList
        Inherits Code

#Region " Constants "
        Private Const C_TABLE_NAME As String = "FND_CAMPAIGN"
        Private Const C_TABLE_ALIAS As String = "FND_CAMPAIGN"
        Private Const C_VALUE_MEMBER_NAME As String = "CAMPAIGN"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
        Private Const C_DISPLAY_MEMBER_NAME As String = "DESCRIPTION"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
#End Region

#Region " Constructor  "
        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            Me._BusinessObject = oBusinessObject
        End Sub
#End Region

#Region " Protected Methods "
        Protected Overrides Sub FillList()
            Dim mySelectRequest As ISelectRequest = New Global.CALNENIX.SqlObjects.SelectRequest(C_TABLE_NAME)
            With mySelectRequest
                'Smart Client 4 Columns
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With

                ' A column reference filters on the column named by its Value, taking the value
                ' from the bound row, and is skipped when there is no row or the field is null. A
                ' literal is added only when both its name and its value are non-empty, so a blank
                ' one imposes no filter.
                For Each cp As ICodeParameter In Me._Parameters
                    If cp.IsColumnReference Then
                        If _Row IsNot Nothing AndAlso Not _Row.IsNull(cp.Value) Then
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, cp.Value, cp.Value, _Row(cp.Value), ParameterDirection.Input))
                        End If
                    Else
                        If Not String.IsNullOrEmpty(cp.Name) AndAlso Not String.IsNullOrEmpty(cp.Value) Then
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, cp.Name, cp.Name, cp.Value))
                        End If
                    End If
                Next
                ' Description is the primary sort, and the code breaks ties between campaigns that
                ' share a description.
                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
                .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)
            End With
            ' it should sort on description 
            Me.Fill(mySelectRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
        End Sub
#End Region

    End Class

End Namespace
