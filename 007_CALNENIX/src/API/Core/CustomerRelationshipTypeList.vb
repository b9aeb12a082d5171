' Lists active relationship types from Cus_Relationship_Type, optionally narrowed by a record
' type, and hands the request to the base class Fill. HashKey is overridden so that lists for
' different record types are cached separately. Other parameters do not change that key.
Imports System.ComponentModel
Imports System.Text
Namespace API.Core
<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class CustomerRelationshipTypeList
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)

        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal RecordType As String)
        MyBase.New(Row, ColumnName)

        ' Stored under the name RecordType, which FillList and HashKey both recognise in any
        ' letter case.
        Parameters.Add("RecordType", RecordType)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub
    Protected Overrides Sub FillList()
        Const cDisplayActiveOnly As Boolean = True

        Dim oExpression As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("Cus_Relationship_Type")
        With oExpression
            .Tables.Add("Cus_Relationship_Type", "Cus_Relationship_Type")
            With .Tables("Cus_Relationship_Type")
                .ResultColumns.Add("Relationship_Type", "Relationship_Type")
                .ResultColumns.Add("Descr", "Descr")
                .ResultColumns.Add("Display_Order", "Display_Order")
            End With
            .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Type", "Active_Flag", "Active_Flag", "Y"))

            Dim oParam As ICodeParameter

            For Each oParam In _Parameters
                ' A row-supplied value is matched by equality on the column named after the
                ' parameter, except RecordType, which uses the FOR_RECORD_TYPE mapping below.
                If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                    If oParam.Name.ToUpper = "RECORDTYPE" Then
                        ' The value goes to the FOR_RECORD_TYPE column with the BitAnd operator,
                        ' while the parameter keeps its own name RecordType.
                        .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Type", "FOR_RECORD_TYPE", oParam.Name, _Row(oParam.Value), ParameterDirection.Input, SqlObjects.QueryOperatorType.BitAnd))
                    Else
                        .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Type", oParam.Name, oParam.Name, _Row(oParam.Value)))
                    End If
                Else
                    If oParam.Name.ToUpper = "RECORDTYPE" Then
                        .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Type", "FOR_RECORD_TYPE", oParam.Name, oParam.Value, ParameterDirection.Input, SqlObjects.QueryOperatorType.BitAnd))
                    Else
                        .Parameters.Add(New SqlObjects.ParameterItem("Cus_Relationship_Type", oParam.Name, oParam.Name, oParam.Value))
                    End If
                End If
            Next
            ' Rows are sorted by Display_Order, with Relationship_Type and then Descr breaking
            ' ties.
            .OrderByColumns.Add("Cus_Relationship_Type", "Display_Order")
            .OrderByColumns.Add("Cus_Relationship_Type", "Relationship_Type")
            .OrderByColumns.Add("Cus_Relationship_Type", "Descr")
        End With
        Fill(oExpression, "Cus_Relationship_Type", "Relationship_Type", "Descr", cDisplayActiveOnly)
    End Sub
    ''' <summary>
    ''' The key is the class's full name plus one colon per parameter, and only a RecordType
    ''' parameter adds its value. That value is upper-cased and is read from the bound row when it
    ''' refers to a non-null column. For a single RecordType of "c", the key is the full name
    ''' followed by ":C", so "c" and "C" share one cached list.
    ''' </summary>
    Protected Overrides ReadOnly Property HashKey() As String
        Get
            Dim oParam As CodeParameter
            Dim sHash As New StringBuilder()
            sHash.Append(GetType(CustomerRelationshipTypeList).FullName)
            If _Parameters IsNot Nothing Then
                For Each oParam In _Parameters
                    sHash.Append(":")

                    If oParam.Name.ToUpper = "RECORDTYPE" Then
                        If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                            sHash.Append(_Row(oParam.Value).ToString().ToUpper)
                        Else
                            sHash.Append(oParam.Value.ToUpper)
                        End If
                    End If

                Next
            End If
            Return sHash.ToString()
        End Get
    End Property
End Class
End Namespace
