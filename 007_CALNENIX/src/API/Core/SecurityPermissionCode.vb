' Fills the inherited code list with PERMISSION_CODE values and PERMISSION_DESCR text, ordered by
' code. PSM_PERMISSION is joined to PSM_APPLICATION on APPLICATION_TYPE_CODE. The list is filled
' only when an APPLICATION parameter exists, and the application filter value comes from the
' current row, not from that parameter.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace API.Core

<Serializable, System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class SecurityPermissionCode : Inherits Code

#Region "Constructors"
  Public Sub New(ByVal oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
  End Sub
#End Region

#Region "Overrides"
  Protected Overrides Sub FillList()

    Dim oRequest As ISelectRequest = Nothing
    Dim oJoin As ITableJoin
    Dim objCodeList As CodeList = Nothing
    Dim oResult As IQueryResult = Nothing

    Try

      ' Without an APPLICATION entry, the method returns before any request is built or Fill runs.
      If Not _Parameters.Contains("APPLICATION") Then
        Exit Sub
      End If

            oRequest = New SelectRequest("PermissionCode")
            With oRequest
                .Tables.Add("PSM_PERMISSION")
                .Tables.Add("PSM_APPLICATION")
                With .Tables("PSM_PERMISSION")
                    With .ResultColumns
                        .Add("PERMISSION_CODE")
                        .Add("PERMISSION_DESCR")
                    End With
                End With

                ' This join ties each permission to the applications of its type, which lets the
                ' PSM_APPLICATION filter below narrow the permissions.
                oJoin = New TableJoin("AppTypeJoin", "PSM_PERMISSION", "PSM_APPLICATION")
                oJoin.ColumnJoins.Add("APPLICATION_TYPE_CODE", "APPLICATION_TYPE_CODE", QueryOperatorType.Equal)
                .TableJoins.Add(oJoin)

                ' The filter is applied only when a row exists, its APPLICATION cell is not null,
                ' and the parent object is not New. AndAlso means ParentObject is read only after
                ' the row checks pass.
                If _Row IsNot Nothing AndAlso Not _Row.IsNull("APPLICATION") AndAlso Me.BusinessObject.ParentObject.ObjectState <> BusinessObjectState.New Then
                    .Parameters.Add(New ParameterItem("PSM_APPLICATION", "APPLICATION", "APPLICATION", _Row("APPLICATION"), ParameterDirection.Input, QueryOperatorType.Equal))
                End If
                .OrderByColumns.Add("PSM_PERMISSION", "PERMISSION_CODE", True)

            End With

            Fill(oRequest, "PermissionCode", "PERMISSION_CODE", "PERMISSION_DESCR", True, False)
    Finally
      If oResult IsNot Nothing Then
        If oResult.DataSet IsNot Nothing Then
          oResult.DataSet.Clear()
        End If
        If oResult.ValidationMessages IsNot Nothing Then
          oResult.ValidationMessages.Clear()
        End If

        oResult = Nothing
        oRequest = Nothing
      End If
    End Try

  End Sub

#End Region

End Class

End Namespace
