' Builds raw SQL that lists the rate structures available to an order line for one product,
' filling rate_structure as the value and descr as the text. The first part finds structures
' through product_pricing and can be limited by the order date. The second part finds structures
' through product_rate_code for products with ZEROPRICE_FLAG 'Y'. Both parts get the same product
' filter, are joined by a Union and are sorted by sort_order. Every parameter must resolve from
' the bound row, otherwise Fill is not called.
Imports System.Text
Imports System.ComponentModel
Imports CALNENIX.Common
Namespace API.Core
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)> Public Class OrderDetailRateStructure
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

    Protected Overrides Sub FillList()
        Dim Success As Boolean
        Dim o_Sql As New StringBuilder
        Dim o_DirectAvSql As New StringBuilder

#Region "Active and Passive Product rate structures"

        Success = True
        Dim dtResult As DateTime
        o_Sql.Append(" select rate_structure, descr from ( ")
        o_Sql.Append(" select rr.rate_structure, rr.descr, rr.sort_order ")
        o_Sql.Append(" from rate_structure rr (nolock), product_pricing pp (nolock), product p (nolock) ")
        o_Sql.Append(" where rr.rate_structure = pp.rate_structure and p.product_id = pp.product_id ")
        o_Sql.Append(" and rr.org_id = p.org_id and rr.org_unit_id = p.org_unit_id ")

#End Region

#Region "Product Rate structures for  Direct Av check"
        o_DirectAvSql.Append(" select rr.rate_structure, rr.descr, rr.sort_order ")
        o_DirectAvSql.Append(" from rate_structure rr (nolock) ")
        o_DirectAvSql.Append(" Inner Join PRODUCT_RATE_CODE PRC (Nolock) on rr.rate_structure= PRC.rate_structure ")
        o_DirectAvSql.Append(" Inner Join Product P (Nolock) on PRC.PRODUCT_ID = P.PRODUCT_ID and rr.ORG_ID = P.ORG_ID and rr.ORG_UNIT_ID = P.ORG_UNIT_ID ")
        o_DirectAvSql.Append(" Where P.ZEROPRICE_FLAG = 'Y' ")
#End Region
        ' Every parameter must be a column reference with a row attached. A parameter that fails
        ' sets Success to False, and nothing later sets it back to True.
        For Each param As ICodeParameter In Me._Parameters
            If param.IsColumnReference AndAlso Not Me._Row Is Nothing Then

                If param.Name = "OrderDate" Then
                    If Me._Row.IsNull(param.Value) OrElse
                        (Me._Row(param.Value).GetType().Name = "DateTime" AndAlso Me._Row(param.Value) = DateTime.MinValue) Then
                        Success = False
                    ElseIf Me._Row(param.Value) IsNot DBNull.Value AndAlso DateTime.TryParse(Me._Row(param.Value), dtResult) Then
                        ' The time part is dropped so that a price ending on the order day still
                        ' qualifies.
                        dtResult = dtResult.Date
                        ' Only the pricing part gets the end-date filter, because the direct part
                        ' does not join product_pricing.
                        o_Sql.AppendFormat(" and (pp.PRICE_END_DATE IS NULL OR pp.PRICE_END_DATE >= {0})", Functions.QuoteString(Functions.InvariantDateFormat(dtResult)))
                    Else
                        Success = False
                    End If
                Else
                    ' Any parameter not named OrderDate is taken as the product id. A Decimal zero
                    ' counts as missing.
                    If Me._Row.IsNull(param.Value) OrElse
                        (Me._Row(param.Value).GetType().Name = "Decimal" AndAlso Me._Row(param.Value) = 0) Then
                        Success = False
                    Else
                        ' The same product id goes into both parts, so the Union never mixes in
                        ' other products. The fragment has no leading space and relies on the
                        ' earlier text ending with one.
                        o_Sql.Append("and p.product_id = ")
                        o_Sql.Append(Me._Row(param.Value))

                        o_DirectAvSql.Append("and p.product_id = ")
                        o_DirectAvSql.Append(Me._Row(param.Value))
                    End If

                End If

            Else
                Success = False
            End If
        Next
        If Success Then
            ' Union also removes rows that appear in both parts.
            o_Sql.Append(" Union ")
            o_Sql.Append(o_DirectAvSql.ToString())
            ' The inner selects carry sort_order only so that the outer query can order by it.
            o_Sql.Append(" ) RateStructure Order by sort_order")
            Me.Fill(New CALNENIX.DataAccess.SimpleRequest("RATE_STRUCTURE", o_Sql.ToString(), Nothing), o_Sql.ToString(), "RATE_STRUCTURE", "RATE_STRUCTURE", "DESCR", Success, False)
        End If
    End Sub

  End Class
End Namespace
