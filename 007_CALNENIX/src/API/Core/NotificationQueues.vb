' Supplies the notification service queues of the current organization and unit, with the queue
' name as code and the queue description as display text. The select, its organization and unit
' filters and its ordering come from NotificationCommon.CreateRequest. FillList only supplies the
' table and column names and binds the result.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports System.ComponentModel

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class NotificationQueues
    Inherits Code

    Private Const C_TABLE_NAME As String = "NTS_NOTIFICATION_QUEUE"
    Private Const C_TABLE_ALIAS As String = "NTS_NOTIFICATION_QUEUE"

    Private Const C_VALUE_MEMBER_NAME As String = "SERVICE_QUEUE_NAME"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "SERVICE_QUEUE_DESCRIPTION"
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

        ' The org and unit are read from BusinessContext at fill time, so the list reflects the
        ' context in force when it is filled.
        request = NotificationCommon.CreateRequest(C_TABLE_NAME, _
            C_VALUE_MEMBER_NAME, _
            C_VALUE_MEMBER_ALIAS, _
            C_DISPLAY_MEMBER_NAME, _
            C_DISPLAY_MEMBER_ALIAS, _
            BusinessContext.OrgId, _
            BusinessContext.OrgUnitId)

        Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
    End Sub
End Class
End Namespace
