' Builds raw SQL that lists every rate structure of the context's org and org unit, sorted by
' sort_order, filling rate_structure as the value and descr as the text. No parameters or row
' values are used. HashKey adds the org and org unit to the base key so that each context gets its
' own key.
Imports System.Text
Imports System.ComponentModel
Imports CALNENIX.Common

Namespace API.Core
  ''' <summary>
  ''' Code object for rate structure selections
  ''' </summary>
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class RateStructureList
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
      Dim valueMember As String = "rate_structure"
      Dim ColumnName As String = "descr"
      Dim tablename As String = "rate_structure"

      With SqlCMD
        .Append("select ")
        .Append(valueMember)
        .Append(", ")
        .Append(ColumnName)
        .Append(" from ")
        .Append(tablename)
        .Append(" where ")

        .Append(" Org_Id =")
        ' The org and org unit ids go in through QuoteString rather than as bare text.
        .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
        .Append(" And Org_Unit_Id  =")
        .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))

        ' sort_order sets the order but is not returned as a column.
        .Append(" Order by  sort_order")

      End With
      Fill(New CALNENIX.DataAccess.SimpleRequest(tablename, SqlCMD.ToString, Nothing), SqlCMD.ToString, tablename, valueMember, ColumnName, True, False)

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
