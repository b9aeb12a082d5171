' Supplies the notification events of the current organization and unit as a code list, with the
' notification id as code and its name as description. The request comes from
' NotificationCommon.CreateRequest, which filters on both context values and sorts by id, then by
' name. FillList then passes the request to the inherited Fill under the Code and Description
' aliases.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.SQLObjects
Imports System.ComponentModel

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class NotificationEvents
    Inherits Code

    Private Const C_TABLE_NAME As String = "NTS_NOTIFICATION"
    Private Const C_TABLE_ALIAS As String = "NTS_NOTIFICATION"

    Private Const C_VALUE_MEMBER_NAME As String = "NOTIFICATION_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "NOTIFICATION_NAME"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim request As ISelectRequest = Nothing

        request = NotificationCommon.CreateRequest(C_TABLE_NAME, _
            C_VALUE_MEMBER_NAME, _
            C_VALUE_MEMBER_ALIAS, _
            C_DISPLAY_MEMBER_NAME, _
            C_DISPLAY_MEMBER_ALIAS, _
            BusinessContext.OrgId, _
            BusinessContext.OrgUnitId)

        ' These aliases must match the ones given to CreateRequest, because the result columns
        ' carry those names.
        Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
    End Sub
End Class
End Namespace
