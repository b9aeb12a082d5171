' Lists the active relationship codes from Cus_Relationship_Code for one relationship type,
' ordered by Display_Order. FillList builds the select request, adding one filter per parameter.
' It then passes the request to the base class Fill, with RELATIONSHIP_CODE as the value and
' RELATIONSHIP_CODE_DESCR as the description.
Imports System.ComponentModel
Namespace API.Core
<ListBindable(True)> _
<Bindable(True)> _
<Serializable()> _
Public Class CustomerRelationshipCodeList
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal RelationshipType As String)
        MyBase.New(Row, ColumnName)
        ' The name Relationship_Type doubles as the filtered column, because FillList uses each
        ' parameter Name as the column.
        Parameters.Add("Relationship_Type", RelationshipType)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub
    Protected Overrides Sub FillList()
        Const cDisplayActiveOnly As Boolean = True

        Dim oExpression As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("Cus_Relationship_Code")
        With oExpression
            .Tables.Add("Cus_Relationship_Code", "Cus_Relationship_Code")
            With .Tables("Cus_Relationship_Code")
                .ResultColumns.Add("RELATIONSHIP_CODE", "RELATIONSHIP_CODE")
                .ResultColumns.Add("RELATIONSHIP_CODE_DESCR", "RELATIONSHIP_CODE_DESCR")

            End With
            .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", "Active_Flag", "Active_Flag", "Y"))
            Dim oParam As ICodeParameter
            For Each oParam In _Parameters
                ' A column-reference parameter takes its value from the bound row only when the
                ' row exists and that column is not null; in every other case the parameter's
                ' Value is sent unchanged.
                If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                    .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", oParam.Name, oParam.Name, _Row(oParam.Value)))
                Else
                    .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", oParam.Name, oParam.Name, oParam.Value))
                End If

            Next
            .OrderByColumns.Add("Cus_Relationship_Code", "Display_Order")
        End With
        Fill(oExpression, "Cus_Relationship_Code", "Relationship_Code", "RELATIONSHIP_CODE_DESCR", cDisplayActiveOnly)


    End Sub

End Class
End Namespace
