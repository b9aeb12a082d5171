' Lists rate codes from product_rate_code that have at least one product_pricing row for the same
' product, filling rate_code as the value and descr as the text. Every filter is placed inside the
' exists subquery, and each parameter's name is used directly as the pr column name. In UI mode,
' parameter values are used as they are. Otherwise, values are read from the bound row, and a
' missing value becomes IS NULL. HashKey is built from the type name and the column references.
Imports System.Text
Imports System.ComponentModel
Imports CALNENIX.Common


Namespace API.Core

  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class ProductRateCode
      Inherits Code

    ''' <summary>
    ''' This is set to True by the product-id-only constructor and taken from the argument in the
    ''' four-argument one. The other constructors leave it False.
    ''' </summary>
    Private _IsForUI As Boolean = False

    Public Sub New(ByVal oBusinessContext As BusinessContext)
          MyBase.New(oBusinessContext)
      End Sub

      Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As Long)
          MyBase.New(Row, ColumnName)
          Parameters.Add("Product_Id", ProductId, True)
          _IsForUI = True
      End Sub


    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As Long, ByVal RateStructure As String, ByVal IsForUI As Boolean)
      MyBase.New(Row, ColumnName)
      Parameters.Add("Product_Id", ProductId, True)
      Parameters.Add("Rate_Structure", RateStructure, True)
      _IsForUI = IsForUI
    End Sub

    '/// Constructor with BusinessObject reference
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject
    End Sub

    ''' <summary>
    ''' Function to fill list of Rate code
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub FillList()
      Dim SqlCMD As New System.Text.StringBuilder()
      Dim Success As Boolean = True

      ' The subquery is left open after "and". Each parameter adds one condition, and the last one
      ' closes the parenthesis.
      SqlCMD.Append("select rate_code, descr from product_rate_code pr (nolock) where exists (Select rate_code from product_pricing pp (nolock) where pp.product_id =  pr.product_id and ")

      Dim index As Integer

      For index = 0 To _Parameters.Count - 1
        Dim param As ICodeParameter = _Parameters.Item(index)
        If _IsForUI Then
          If param.Name = "Product_Id" Then
            ' The product id is run through Decimal.Parse, which throws on non-numeric text. For
            ' example, "105" gives pr.Product_Id='105'.
            SqlCMD.Append("pr.").Append(param.Name).Append("='").Append(Decimal.Parse(param.Value)).Append("'")
          Else
            SqlCMD.Append("pr.").Append(param.Name).Append("='").Append(SqlText(param.Value)).Append("'")
          End If
        Else
          If param.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(param.Value) Then
            SqlCMD.Append("pr." & param.Name & "='").Append(SqlText(_Row(param.Value))).Append("'")
          Else
            ' When there is no row or the value is null, IS NULL keeps the clause valid instead of
            ' comparing to an empty string.
            SqlCMD.Append("pr." & param.Name & " IS NULL")
          End If
        End If

        ' For example, two parameters end as "...pr.Product_Id='105' and pr.Rate_Structure='X')".
        If (index = _Parameters.Count - 1) Then
          SqlCMD.Append(")")
        Else
          SqlCMD.Append(" and ")
        End If
      Next

      If _Parameters.Count = 0 Then
        ' With no parameters, "1=1)" closes the subquery, so any rate code with a pricing row for
        ' its product is listed.
        SqlCMD.Append("1=1)")
      End If


      Fill(New CALNENIX.DataAccess.SimpleRequest("PRODUCT_RATE_CODE", SqlCMD.ToString, Nothing), SqlCMD.ToString, "PRODUCT_RATE_CODE", "RATE_CODE", "DESCR", Success, False)

    End Sub

    Private Shared Function SqlText(ByVal Value As Object) As String
      If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return String.Empty
      Return CStr(Value).Replace("'", "''")
    End Function

    '/// Dispose generated object and associated memory
    Protected Overrides Sub Dispose()
      MyBase.Dispose()

    End Sub


    Protected Overrides ReadOnly Property HashKey() As String
      Get
        Dim Result As StringBuilder = New StringBuilder()
        Result.Append(Me.GetType().FullName)

        If Not _Parameters Is Nothing Then
          ' Elements are cast to CodeParameter, so every parameter in the collection must be one.
          For Each parameter As CodeParameter In _Parameters
            Result.Append(":"c)
            If parameter.IsColumnReference Then
              ' Only column references add a name, upper-cased. Value parameters add just the ":"
              ' separator, so their values never change the key.
              Result.Append(parameter.Value.ToUpper())
            End If
          Next
        End If

        Return Result.ToString()
      End Get
    End Property
  End Class
End Namespace
