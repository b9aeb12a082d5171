' Builds raw SQL that lists the rate structures linked to a product through product_rate_code,
' filling RATE_STRUCTURE as the value and DESCR as the text. The query ends with "pr.product_id =
' " and each parameter appends its text straight after it. A column reference uses the row value,
' a plain parameter uses its own value, and an unresolved one uses 0. With no parameters the id is
' 0. success is never changed, so Fill always runs.
Imports System.Text
Imports System.ComponentModel
Imports Milerel.Logging
Imports CALNENIX.Common
Imports CALNENIX.Shared
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.DataAccess

Namespace API.Core
  ''' <summary>
  ''' Code object for the rate structures of a product
  ''' </summary>
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class PricingRateStructure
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
      Dim SqlCMD As New StringBuilder
      Dim success As Boolean = True
      With SqlCMD
        .Append("select rr.rate_structure, rr.descr ")
        .Append("from rate_structure rr (nolock), product_rate_code pr (nolock), product p (nolock) ")
        .Append("where rr.rate_structure = pr.rate_structure and p.product_id = pr.product_id ")
        .Append("and rr.org_id = p.org_id and rr.org_unit_id = p.org_unit_id ")
        .Append("and pr.product_id = ")
      End With
      For Each param As ICodeParameter In Me._Parameters

        If param.IsColumnReference AndAlso Not Me._Row Is Nothing AndAlso Not Me._Row.IsNull(param.Value) Then
          ' The row value is appended as raw text with no quotes, so it must be numeric for the
          ' SQL to parse.
          SqlCMD.Append(Me._Row(param.Value))
        ElseIf Not param.IsColumnReference Then
          SqlCMD.Append(param.Value)
        Else
          ' A column reference with no row, or with a null value, falls back to 0.
          SqlCMD.Append("0")
        End If

      Next
      If Me._Parameters.Count = 0 Then
        SqlCMD.Append("0")
      End If

      Me.Fill(New CALNENIX.DataAccess.SimpleRequest("RATE_STRUCTURE", SqlCMD.ToString, Nothing), SqlCMD.ToString, "RATE_STRUCTURE", "RATE_STRUCTURE", "DESCR", success, False)
    End Sub
#End Region
  End Class
End Namespace
