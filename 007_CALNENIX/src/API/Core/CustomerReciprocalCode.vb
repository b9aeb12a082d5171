' Lists the active reciprocal codes from Cus_Relationship_Code, ordered by Display_Order, for the
' relationship type and code passed in. FillList builds the select request with those filters and
' hands it to the base class Fill, together with the code and description column names.
Imports System.ComponentModel
Namespace API.Core
<ListBindable(True)> _
<Bindable(True)> _
<Serializable()> _
Public Class CustomerReciprocalCode
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal RelationshipType As String, ByVal RelationshipCode As String)
        MyBase.New(Row, ColumnName)
        ' Both parameter names are also the columns they filter on, since FillList passes each
        ' Name as the query column.
        Parameters.Add("Relationship_Type", RelationshipType)
        Parameters.Add("Relationship_Code", RelationshipCode)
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
                .ResultColumns.Add("RECIPROCAL_CODE", "RECIPROCAL_CODE")
                .ResultColumns.Add("RECIPROCAL_CODE_DESCR", "RECIPROCAL_CODE_DESCR")

            End With
            .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", "Active_Flag", "Active_Flag", "Y"))
            Dim oParam As ICodeParameter
            For Each oParam In _Parameters
                ' When the parameter refers to a column of the bound row that holds a value, that
                ' row value is the filter; otherwise the parameter's own Value is used.
                If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                    .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", oParam.Name, oParam.Name, _Row(oParam.Value)))
                Else
                    .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Code", oParam.Name, oParam.Name, oParam.Value))
                End If

            Next
            .OrderByColumns.Add("Cus_Relationship_Code", "Display_Order")
        End With
        Fill(oExpression, "Cus_Relationship_Code", "Reciprocal_Code", "RECIPROCAL_CODE_DESCR", cDisplayActiveOnly)
    End Sub


End Class
End Namespace
