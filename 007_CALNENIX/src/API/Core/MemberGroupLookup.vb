' Builds a code list of member groups for the current organisation and unit, with Member_Group as
' the code and Descr as the description. FillList describes the query as a select request and
' hands it to the inherited Fill. The HashKey override makes the key depend on the same org and
' unit values that the query filters by.
Imports System
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable()>
<TypeConverterAttribute(GetType(CodeConverter))>
<Bindable(True)>
<ListBindable(True)>
Public Class MemberGroupLookup
    Inherits Code

    Private Const C_TABLE_NAME As String = "MBR_Group"
    Private Const C_TABLE_ALIAS As String = "MBR_Group"

    Private Const C_VALUE_MEMBER_NAME As String = "Member_Group"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Descr"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    '
    ' Implementation
    '
    Protected Overrides Sub FillList()
        Dim request As ISelectRequest = New SelectRequest(C_TABLE_NAME)
        With request
            .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
            With .Tables(C_TABLE_NAME, C_TABLE_NAME)
                .ResultColumns.Add(C_Value_Member_Name, C_Value_Member_Alias)
                .ResultColumns.Add(C_Display_Member_Name, C_Display_Member_Alias)
            End With
            .OrderByColumns.Add(C_TABLE_NAME, C_Display_Member_Name, True)
            ' The second sort column breaks ties when two groups have the same description.
            .OrderByColumns.Add(C_TABLE_NAME, C_Value_Member_Name, True)
            ' These three equality filters keep only active ("Y") groups of the context's org and
            ' unit. If they change without a matching change to HashKey, different filters would
            ' share one key.
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_ID", "Org_ID", BusinessContext.OrgId, ParameterDirection.Input, QueryOperatorType.Equal))
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_Unit_ID", "Org_Unit_ID", BusinessContext.OrgUnitId, ParameterDirection.Input, QueryOperatorType.Equal))
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "active_flag", "active_flag", "Y", ParameterDirection.Input, QueryOperatorType.Equal))
        End With

        Fill(request, C_TABLE_NAME, C_Value_Member_Alias, C_Display_Member_Alias, True, False)
    End Sub
    Protected Overrides ReadOnly Property HashKey As String
        Get
            ' Appending the org and unit gives each context its own key. For example, a base key K
            ' with org A and unit B becomes K:A:B.
            Return MyBase.HashKey & ":" & BusinessContext.OrgId & ":" & BusinessContext.OrgUnitId
        End Get
    End Property
End Class
End Namespace
