' Loads the active APP_CODE rows whose SUBSYSTEM is SUB and whose TYPE is COMPANY_SIZE into the
' inherited code list, with CODE as each item's value and DESCR as its text. FillList takes an
' optional OPTION_1 value from the inherited _Parameters collection, adds it to a select request,
' and passes the request to the base Fill. Parameters must therefore be set before the list is
' filled.
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core

<Serializable, System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class CompanySizeCode : Inherits Code


#Region "Private Constants"
    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = "APP_CODE"
    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "CODE"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "DESCR"
#End Region 'Private Constants

#Region "Constructors"
  Public Sub New(ByVal oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub
  ''' <summary>
  ''' Unlike the context-only constructor, this one also stores the owning business object in the
  ''' inherited _BusinessObject field after the base receives the row and column name.
  ''' </summary>
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
  End Sub
#End Region 'Constructors

#Region "Overrides"
  Protected Overrides Sub FillList()

        Dim oRequest As ISelectRequest
    Dim sWhere As String = String.Empty

    ' The loop does not stop early, so the last parameter named OPTION_1 wins. The name is
    ' upper-cased before the compare. With no such parameter, sWhere stays String.Empty and is
    ' still sent below.
    For Each oParameter As ICodeParameter In _Parameters
      If Utilities.StringsEqual(oParameter.Name.ToUpper, "OPTION_1") Then
        sWhere = oParameter.Value
      End If
    Next

        oRequest = New SelectRequest(C_TABLE_NAME)
        With oRequest

      'Tables
      .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
      .Tables(C_TABLE_NAME, C_TABLE_NAME).ResultColumns.Add(C_VALUE_MEMBER_ALIAS, C_VALUE_MEMBER_NAME)
      .Tables(C_TABLE_NAME, C_TABLE_NAME).ResultColumns.Add(C_DISPLAY_MEMBER_ALIAS, C_DISPLAY_MEMBER_NAME)
      ' This column comes back with each row but is not given to Fill as the value or display
      ' member.
      .Tables(C_TABLE_NAME, C_TABLE_NAME).ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")

      'Order
      .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
      ' Rows with the same description are ordered by code.
      .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

      'Parameters - Database Parameters
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input, QueryOperatorType.Equal))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "TYPE", "TYPE", "COMPANY_SIZE", ParameterDirection.Input, QueryOperatorType.Equal))

      ' Both OPTION_1 conditions sit in one group, the second joined with Or. One compares the
      ' column with "ALL" and the other with sWhere.
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "OPTION_1", "OPTION_1", "ALL", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.NewGroup, True))
      .Parameters.Add(New ParameterItem(C_TABLE_NAME, "OPTION_1", "OPTION_12", sWhere, ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))

        End With

        Fill(oRequest, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
  End Sub

#End Region 'Overrides

End Class

End Namespace
