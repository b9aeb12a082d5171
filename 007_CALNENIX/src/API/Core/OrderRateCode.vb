' Builds raw SQL that lists a product's rate codes, filling rate_code as the value and descr as
' the text. The pricing part requires a matching product_pricing row and an active app_code of
' type RATE. The direct part takes codes from product_rate_code for zero-price products.
' Parameters become extra equality conditions on pr columns in both parts, and an order date
' limits the pricing part by price end date. A parameter that cannot be resolved stops the fill.
Imports System.Text
Imports System.ComponentModel
Imports CALNENIX.Common

Namespace API.Core
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class OrderRateCode
      Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
      MyBase.New(oBusinessContext)
    End Sub
    ''' <summary>
    ''' Parameters are added as values. Their names map to pr column names in FillList.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As Long)
      MyBase.New(Row, ColumnName)
      Parameters.Add("ProductId", ProductId, False)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As Long, ByVal RateStructure As String)
      MyBase.New(Row, ColumnName)
      Parameters.Add("ProductId", ProductId, False)
      Parameters.Add("RateStructure", RateStructure, True)
    End Sub

    '/// Constructor with BusinessObject reference
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim Success As Boolean
        Dim index As Integer
        Dim SqlCMD As New StringBuilder
        Dim o_Where, o_DirectAV As StringBuilder
        Dim o_DirectAVSql As New StringBuilder()

        o_Where = New StringBuilder()
        o_DirectAV = New StringBuilder()
        Success = True
        Dim dtResult As DateTime

        SqlCMD.Append(" select rate_code, descr from ( ")
        SqlCMD.Append(" select pr.rate_code, pr.descr, pr.SORT_ORDER from product_rate_code pr (nolock) ")
        SqlCMD.Append(" inner join product p (nolock) on p.product_id = pr.product_id ")
        SqlCMD.Append(" inner join app_code ac (nolock) on ac.subsystem = p.subsystem ")
        SqlCMD.Append(" inner join product_Pricing pp (nolock) on pr.product_id = pp.product_id and pr.rate_structure = pp.rate_structure and pr.rate_code = pp.rate_code ")
        ' The "where 1=1" lets every later filter start with " and ".
        SqlCMD.Append(" and ac.code = pr.rate_code and ac.type = 'RATE' and ac.ACTIVE_FLAG ='Y' where 1=1 ")

        o_DirectAVSql.Append(" select pr.rate_code, pr.descr, pr.SORT_ORDER from product_rate_code pr (nolock) ")
        o_DirectAVSql.Append(" inner join product p (nolock) on p.product_id = pr.product_id ")
        o_DirectAVSql.Append(" inner join app_code ac (nolock) on ac.subsystem = p.subsystem ")
        'Looking only for PRODUCT_RATE_CODE and not PRODUCT_PRICING
        o_DirectAVSql.Append(" inner join PRODUCT_RATE_CODE pp (nolock) on pr.product_id = pp.product_id and pr.rate_structure = pp.rate_structure and pr.rate_code = pp.rate_code ")
        ' This part already has its own where clause, so the same " and ..." filters can be
        ' appended to it.
        o_DirectAVSql.Append(" where ac.code = pr.rate_code and ac.type = 'RATE' and ac.ACTIVE_FLAG ='Y' and P.ZEROPRICE_FLAG = 'Y' ")


        For index = 0 To _Parameters.Count - 1
            Dim param As ICodeParameter = _Parameters.Item(index)
            If param.IsColumnReference AndAlso Not _Row Is Nothing Then
                If param.Name = "OrderDate" Then
                    ' There is no IsNull check first. A DBNull value has type name "DBNull", fails
                    ' the ElseIf and lands in Else, which sets Success to False.
                    If (_Row(param.Value).GetType().Name = "DateTime" AndAlso _Row(param.Value) = DateTime.MinValue) Then
                        Success = False
                    ElseIf _Row(param.Value) IsNot DBNull.Value AndAlso DateTime.TryParse(_Row(param.Value), dtResult) Then
                        dtResult = dtResult.Date
                        ' The date filter goes only into o_Where, so the direct part is never
                        ' limited by price end date.
                        o_Where.AppendFormat(" and (pp.PRICE_END_DATE IS NULL OR pp.PRICE_END_DATE >= {0})", Functions.QuoteString(Functions.InvariantDateFormat(dtResult)))
                    Else
                        Success = False
                    End If
                Else
                    If _Row.IsNull(param.Value) Then
                        Success = False
                    Else
                        ' Other column references become equality conditions on the pr column that
                        ' matches the parameter's name, in both parts.
                        o_Where.Append(" and pr." & PrColumn(param.Name) & "='" & SqlText(_Row(param.Value)) & "'")
                        ' For example, a parameter named "RateStructure" whose row value is O'X
                        ' adds " and pr.rate_structure='O''X'" to both parts.
                        o_DirectAV.Append(" and pr." & PrColumn(param.Name) & "='" & SqlText(_Row(param.Value)) & "'")
                    End If
                End If

            Else
                ' Parameters that are not column references use Value itself. Column references
                ' with no row attached leave the list unfilled.
                If param.IsColumnReference Then
                    Success = False
                ElseIf Success Then
                    ' Once Success is False, value parameters are no longer appended, and Fill is
                    ' skipped anyway.
                    o_Where.Append(" and pr." & PrColumn(param.Name) & "='" & SqlText(param.Value) & "'")
                    o_DirectAV.Append(" and pr." & PrColumn(param.Name) & "='" & SqlText(param.Value) & "'")
                End If
            End If
        Next

        If Success Then

            ' When no filter was built, the pricing part is not limited to a product. If only a
            ' date filter was built, o_DirectAV is empty and adds nothing.
            If Not String.IsNullOrEmpty(o_Where.ToString()) Then
                SqlCMD.Append(o_Where.ToString())
                o_DirectAVSql.Append(o_DirectAV.ToString())
            End If

            SqlCMD.Append(" Union ")
            SqlCMD.Append(o_DirectAVSql.ToString())
            ' The result is sorted by SORT_ORDER and then by RATE_CODE, which breaks ties.
            SqlCMD.Append(" ) RateCode order by SORT_ORDER, RATE_CODE ")
            Fill(New CALNENIX.DataAccess.SimpleRequest("PRODUCT_RATE_CODE", SqlCMD.ToString, Nothing), SqlCMD.ToString, "PRODUCT_RATE_CODE", "RATE_CODE", "DESCR", Success, False)
        End If
    End Sub

    Private Shared Function SqlText(ByVal Value As Object) As String
      If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return String.Empty
      ' Quotes are doubled so the text can sit inside a SQL string literal, and null or DBNull
      ' becomes "". For example, O'X becomes O''X.
      Return CStr(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Maps a parameter name to its product_rate_code column name.
    ''' </summary>
    Private Shared Function PrColumn(ByVal Name As String) As String
      ' Names without a mapping are used unchanged as the column name, so a parameter named
      ' rate_code filters pr.rate_code.
      Select Case Name
        Case "ProductId"
          Return "product_id"
        Case "RateStructure"
          Return "rate_structure"
      End Select
      Return Name
    End Function

    '/// Dispose generated object and associated memory
    Protected Overrides Sub Dispose()
      MyBase.Dispose()

    End Sub


  End Class
End Namespace
