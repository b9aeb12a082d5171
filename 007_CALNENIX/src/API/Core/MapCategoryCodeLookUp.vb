' Supplies the MAP_CATEGORY codes of the FND subsystem from APP_CODE as a code list, excluding the
' DEFAULT code. FillList asks BuildQuery for a SimpleRequest holding fixed SQL. It passes that
' request and its SQL text to the base Fill, naming CODE as the value column and DESCR as the
' display column.
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports System.Text

Namespace API.Core
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.TypeConverter(GetType(CodeConverter)), _
ComponentModel.Bindable(True)> _
Public Class MapCategoryCodeLookUp
    Inherits Code

#Region " Private Constants "
    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = "APP_CODE"
    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region

#Region " Public Methods "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String)
        MyBase.New(Row, ColumnName)
    End Sub
    ''' <summary>
    ''' Only the implicit parameterless base constructor runs here, so no row or column is bound;
    ''' only the business object is set.
    ''' </summary>
    Public Sub New(ByVal oBusinessObject As BusinessObject)
        _BusinessObject = oBusinessObject
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

#End Region

#Region " Overrides "
    Protected Overrides Sub FillList()

        Dim oSimpleRequest As SimpleRequest = BuildQuery()

        Fill(oSimpleRequest, oSimpleRequest.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)

    End Sub

    ''' <summary>
    ''' The SQL uses no parameters, so every instance gets the same list regardless of its bound
    ''' row.
    ''' </summary>
    Private Function BuildQuery() As SimpleRequest

        Dim oQuery As New StringBuilder

        ' The leading and trailing spaces on each fragment keep the concatenated clauses apart.
        oQuery.Append(" SELECT  CODE As Code, DESCR As Descr ")
        oQuery.Append("FROM APP_CODE ")
        oQuery.Append("WHERE TYPE = 'MAP_CATEGORY' AND SUBSYSTEM='FND' AND CODE <> 'DEFAULT' ")


        Dim oSimpleRequest As New SimpleRequest(C_TABLE_NAME, oQuery.ToString, Nothing)

        Return oSimpleRequest

    End Function

#End Region

End Class
End Namespace
