' A lookup code listing competitor journals from ADV_COMPETITOR_JOURNAL, with
' COMPETITOR_JOURNAL_CODE as the value and DESCRIPTION as the text. The query comes from
' AdvCommon.CreateRequest for the business context's org and org unit. Unlike the product-based
' lookups, it has no filter parameter, and an empty string is passed in that argument's place.
Imports CALNENIX.SqlObjects
Imports System.Data.SqlClient
Namespace API.Core
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class AdJournals
    Inherits Code

#Region "Private constants"
    Private Const C_TABLE_NAME As String = "ADV_COMPETITOR_JOURNAL"
    Private Const C_TABLE_ALIAS As String = "ADV_COMPETITOR_JOURNAL"
    Private Const C_VALUE_MEMBER_NAME As String = "COMPETITOR_JOURNAL_CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "COMPETITOR_JOURNAL_CODE"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCRIPTION"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCRIPTION"
#End Region

#Region " New "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Row-bound instance that also keeps the owning business object.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject
    End Sub

#End Region

    Protected Overrides Sub FillList()

        Dim oAdvCommon As New AdvCommon
        Dim oSelectRequest As ISelectRequest = Nothing
        oSelectRequest =
            oAdvCommon.CreateRequest(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ADV_COMPETITOR_JOURNAL", _
                                     "COMPETITOR_JOURNAL_CODE", "DESCRIPTION", "")
        ' The names passed to Fill repeat those given to CreateRequest, so the result columns map
        ' onto code and description.
        Fill(oSelectRequest, "ADV_COMPETITOR_JOURNAL", "COMPETITOR_JOURNAL_CODE", "DESCRIPTION", True, False)
    End Sub

  Protected Overrides ReadOnly Property HashKey As String
    Get
      ' Org and org unit are appended to the base key, so one org unit's journal list is never
      ' served to another from the cache.
      Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
    End Get
  End Property
End Class
End Namespace
