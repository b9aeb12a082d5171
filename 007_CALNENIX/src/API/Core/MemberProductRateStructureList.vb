' Builds a structured select that lists the rate structures of a membership product, taking the
' value from rate_structure and the display text from descr. Product, Product_Rate_Code and
' Rate_Structure are joined and filtered to the business context's org and org unit and to
' subsystem "MBR". The parent product and product code are read from the bound row. The list is
' filled only when both of them resolve to non-empty text. HashKey adds the org and org unit to
' the base key so each context gets its own key.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core
  ''' <summary>
  ''' Code object for the rate structures of membership products
  ''' </summary>
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class MemberProductRateStructureList
    Inherits Code

#Region "constructor"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
      MyBase.New(oBusinessContext)
    End Sub

    '/// Constructor with BusinessObject reference
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject
    End Sub
#End Region

#Region "Methods"
    Protected Overrides Sub FillList()
      Dim oSelectRequest As CALNENIX.SqlObjects.ISelectRequest = New SelectRequest("MemberProductRateStructureList")
      Dim parentProductValue As String = ""
      Dim productcodeValue As String = ""
      Dim oProductTable As ISelectTable = New SelectTable("Product", "p")
      Dim oProductRateCodeTable As ISelectTable = New SelectTable("Product_Rate_Code", "pr")
      Dim oRateStructureTable As ISelectTable = New SelectTable("Rate_Structure", "rs")
      ' We need only the following columns
      oRateStructureTable.ResultColumns.Add("rate_structure")
      ' Only these two columns are added as results, and FillList later passes them to Fill as the
      ' value and display members.
      oRateStructureTable.ResultColumns.Add("descr")

      oSelectRequest.Tables.Add(oProductTable)
      oSelectRequest.Tables.Add(oProductRateCodeTable)
      oSelectRequest.Tables.Add(oRateStructureTable)

      Dim oProductProductRateCodeJoin As TableJoin = New TableJoin("p_pr", "p", "pr")
      Dim oProductRateCodeRateStructureJoin As TableJoin = New TableJoin("pr_rs", "pr", "rs")
      ' This join ties each rate structure to the product's org and org unit, so a structure code
      ' shared across orgs is not picked up for the wrong one.
      Dim oProductRateStructureJoin As TableJoin = New TableJoin("p_rs", "p", "rs")
      oProductProductRateCodeJoin.ColumnJoins.Add("Product_Id", "Product_Id", QueryOperatorType.Equal)
      oSelectRequest.TableJoins.Add(oProductProductRateCodeJoin)
      oProductRateCodeRateStructureJoin.ColumnJoins.Add("rate_structure", "rate_structure", QueryOperatorType.Equal)
      oSelectRequest.TableJoins.Add(oProductRateCodeRateStructureJoin)
      oProductRateStructureJoin.ColumnJoins.Add("org_id", "org_id", QueryOperatorType.Equal)
      oProductRateStructureJoin.ColumnJoins.Add("org_unit_id", "org_unit_id", QueryOperatorType.Equal)
      oSelectRequest.TableJoins.Add(oProductRateStructureJoin)

      ' These three filters go on the product alias "p" and are added on every call, whether or
      ' not the list ends up being filled.
      oSelectRequest.Parameters.Add("p", "org_id", "org_id", Me.BusinessContext.OrgId, ParameterDirection.Input, QueryOperatorType.Equal)
      oSelectRequest.Parameters.Add("p", "org_unit_id", "org_unit_id", Me.BusinessContext.OrgUnitId, ParameterDirection.Input, QueryOperatorType.Equal)
      oSelectRequest.Parameters.Add("p", "subsystem", "subsystem", "MBR", ParameterDirection.Input, QueryOperatorType.Equal)
      'Appropriate Code for the Product Family is sent for the necessary action

      If Me._Parameters.Count > 0 AndAlso Me._Parameters.Contains("parent_product") AndAlso Me._Parameters.Contains("product_code") Then

        ' The first parameter supplies the parent product, read from the row column it names. If
        ' it is not a column reference, or the row is missing or DBNull, the value stays "".
        If Me._Parameters.Item(0).IsColumnReference Then
          If Not Me._Row Is Nothing AndAlso Me._Row.Item(Me._Parameters.Item(0).Value) IsNot DBNull.Value Then
            parentProductValue = CType(Me._Row.Item(Me._Parameters.Item(0).Value), String)
          End If
        End If

        ' The second parameter supplies the product code in the same way. With a single parameter
        ' the code stays "", and nothing is filled.
        If Me._Parameters.Count > 1 Then
          ' Each read depends on its own parameter being a column reference.
          If Me._Parameters.Item(1).IsColumnReference Then
            If Not Me._Row Is Nothing AndAlso Me._Row.Item(Me._Parameters.Item(1).Value) IsNot DBNull.Value Then
              productcodeValue = CType(Me._Row.Item(Me._Parameters.Item(1).Value), String)
            End If
          End If
        End If

        ' Both values must be present. For example, a row whose parent product column is DBNull
        ' leaves parentProductValue as "", so Fill is skipped and the list is left unfilled.
        If (parentProductValue.Length > 0 AndAlso productcodeValue.Length > 0) Then
          oSelectRequest.Parameters.Add("p", "parent_product", "parent_product", parentProductValue, CType(0, ParameterDirection))
          oSelectRequest.Parameters.Add("p", "product_code", "product_code", productcodeValue, CType(0, ParameterDirection))
          Fill(oSelectRequest, "MemberProductRateStructureList", "rate_structure", "descr", True, False)
        End If

      End If
    End Sub

    Protected Overrides ReadOnly Property HashKey() As String
      Get
        ' The key is the base key followed by ":" and the org id, then ":" and the org unit id.
        Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
      End Get
    End Property


#End Region
  End Class
End Namespace
