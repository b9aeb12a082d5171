' A lookup code listing supplement sequence numbers for one product from the view
' ADV_PRODUCT_QTY_BY_ISSUE_VW. The query is built by
' AdvCommon.CreateRequestForVolumeorSupplementLookup. SUPPLEMENT_SEQ serves as both the value and
' the display, so the list shows the sequence number itself.
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports System.ComponentModel
Namespace API.Core
<Serializable(), ComponentModel.Bindable(True), System.ComponentModel.TypeConverter(GetType(CALNENIX.API.Core.CodeConverter)), System.ComponentModel.ListBindable(True)> _
Public Class SupplementCode
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' The product id stored here is the one FillList filters by.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal ProductId As String)

        MyBase.New(Row, ColumnName)
        Parameters.Add("ProductId", ProductId, False)
    End Sub

    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim strProductId As String = ""
        Dim oAdvCommon As New AdvCommon
        ' ProductId is matched by its name as given, without lowercasing. If the parameter is
        ' missing, an empty product id is passed.
        For Each oCodeParameter As ICodeParameter In _Parameters
            If Utilities.StringsEqual(oCodeParameter.Name, "ProductId") Then
                strProductId = oCodeParameter.Value
            End If
        Next
        Dim oSelectRequest As ISelectRequest = oAdvCommon.CreateRequestForVolumeorSupplementLookup("SUPPLEMENT_SEQ", strProductId)
        ' Value and display use the same column, so there is no separate description.
        Fill(oSelectRequest, "ADV_PRODUCT_QTY_BY_ISSUE_VW", "SUPPLEMENT_SEQ", "SUPPLEMENT_SEQ", True, False)
    End Sub

End Class
End Namespace
