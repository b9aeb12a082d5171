' A lookup code whose values come from ADV_PREMIUM_POSITION, with PREMIUM_POSITION_CODE as the
' value and DESCR as the text. FillList reads an optional ProductTypeCode parameter and builds the
' query through AdvCommon.CreateRequest for the business context's org and org unit. HashKey adds
' the org and org unit, so cached position lists stay separate per org unit.
#Region " Imports statements "

Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

#End Region

Namespace API.Core
<Serializable(), System.ComponentModel.TypeConverter(GetType(CALNENIX.API.Core.CodeConverter)), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class AdPremiumPositionCode
    Inherits Code

#Region "Private constants"
    Private Const C_TABLE_NAME As String = "ADV_PREMIUM_POSITION"
    Private Const C_TABLE_ALIAS As String = "ADV_PREMIUM_POSITION"
    Private Const C_VALUE_MEMBER_NAME As String = "PREMIUM_POSITION_CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "PREMIUM_POSITION_CODE"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"
#End Region

#Region " New "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="AdPremiumPositionCode" /> class.
    ''' </summary>
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' A product type given here is stored as a parameter that FillList picks up to restrict the
    ''' positions.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal ProductTypeCode As String)

        MyBase.New(Row, ColumnName)
        Parameters.Add("ProductTypeCode", ProductTypeCode, False)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="AdPremiumPositionCode"/> class.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)

      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject

    End Sub

#End Region

    Protected Overrides Sub FillList()

        Dim strWhereCondition As String = ""
        Dim Sname As String = ""
        Dim strProductTypeCode As String = ""
        Dim oAdvCommon As New AdvCommon


        ' The name is lowercased before comparing, so any casing of ProductTypeCode matches. If it
        ' is missing, an empty string goes to CreateRequest.
        For Each oCodeParameter As ICodeParameter In _Parameters
            If Utilities.StringsEqual(oCodeParameter.Name.ToLower, "producttypecode") Then
                strProductTypeCode = oCodeParameter.Value
            End If
        Next

        Dim oSelectRequest As ISelectRequest =
            oAdvCommon.CreateRequest(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ADV_PREMIUM_POSITION", _
                                     "PREMIUM_POSITION_CODE", "DESCR", strProductTypeCode)
        ' The value and display columns passed here are the same ones requested from
        ' ADV_PREMIUM_POSITION above.
        Fill(oSelectRequest, "ADV_PREMIUM_POSITION", "PREMIUM_POSITION_CODE", "DESCR", True, False)
    End Sub

  Protected Overrides ReadOnly Property HashKey As String
    Get
      ' Example: base key K, org 10 and unit 2 give K:10:2. Changing either id in the context
      ' makes the list resolve to a different cache entry.
      Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
    End Get
  End Property
End Class
End Namespace
