' Lists rate card years as CODE values with DESCR text from APP_CODE rows, where SUBSYSTEM is
' "ADV" and TYPE is "RATE_CARD_YEAR". FillList scans the parameters for producttypecode, then
' builds the request through the shared CreateRequest and passes it to Fill. CreateRequest uses
' the table name as both table and alias, adds the two result columns, and orders by value and
' then display text.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core

  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)>
  Public Class RateCardYearLookUp
    Inherits Code

#Region " Private constants "

    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = "RATECARDYEAR"
    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "CODE"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"
#End Region

    Public Sub New(ByVal oBusinessContext As BusinessContext)
      MyBase.New(oBusinessContext)
    End Sub

    '/// Constructor with BusinessObject reference
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject
    End Sub


#Region "Methods"
    Protected Overrides Sub FillList()
      Dim oIselectrequest As CALNENIX.SqlObjects.ISelectRequest
      Dim RateCardYearCode As String = String.Empty
      For Each aparam As ICodeParameter In _Parameters
        ' The name is lower-cased before comparing, so ProductTypeCode and producttypecode both
        ' match. If several match, the last one wins.
        If Utilities.StringsEqual(aparam.Name.ToLower(), "producttypecode") Then
          RateCardYearCode = aparam.Value
        End If
      Next
      oIselectrequest = CreateRequest(C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, RateCardYearCode)
      Fill(oIselectrequest, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub


    ''' <summary>
    ''' This is Shared and public, so other code can build the same request without an instance. The
    ''' table name is used for the request, the table and its alias.
    ''' </summary>
    Public Shared Function CreateRequest(ByVal TableName As String, ByVal ValueMember As String, ByVal DisplayMember As String, ByVal ProductTypeCode As String) As CALNENIX.SqlObjects.ISelectRequest
      Dim oSelect As CALNENIX.SqlObjects.ISelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)

      With oSelect
        .Tables.Add(TableName, TableName)
        With .Tables.Item(TableName, TableName)
          .ResultColumns.Add(ValueMember, ValueMember)
          .ResultColumns.Add(DisplayMember, DisplayMember)
        End With
        ' Rows are ordered by code first, and the description only breaks ties.
        .OrderByColumns.Add(TableName, ValueMember, True)
        .OrderByColumns.Add(TableName, DisplayMember, True)

        ' These filters are fixed, so the returned request never depends on ProductTypeCode.
        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "SUBSYSTEM", "SUBSYSTEM", "ADV", ParameterDirection.Input, QueryOperatorType.Equal))
        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "TYPE", "TYPE", "RATE_CARD_YEAR", ParameterDirection.Input, QueryOperatorType.Equal))
      End With

      Return oSelect
    End Function

    Protected Overrides Sub Dispose()
      MyBase.Dispose()
    End Sub

#End Region
  End Class

End Namespace
