' Fills the inherited code list from PSM_GROUP, with GROUP_ID as each value and GROUP_NAME as each
' text. Every usable entry in _Parameters becomes an equality filter on a PSM_GROUP column.
' Column-reference filters need a row from the DataRow constructor.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common

Namespace API.Core

<Serializable, System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class SecUserGroup : Inherits Code

#Region "Constructors"
  Public Sub New(ByVal oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub
  ''' <summary>
  ''' The owning business object is stored in _BusinessObject once the base has the row and column
  ''' name.
  ''' </summary>
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, oBusinessObject As BusinessObject)
    MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
  End Sub
#End Region

#Region "Overrides"
  Protected Overrides Sub FillList()

    Dim oRequest As ISelectRequest = Nothing
    Dim objCodeList As CodeList = Nothing
    Dim oResult As IQueryResult = Nothing

    Try
      oRequest = New SelectRequest("GroupCode")
      With oRequest
                .Tables.Add("PSM_GROUP")
                With .Tables("PSM_GROUP")
                    With .ResultColumns
                        .Add("GROUP_ID")
                        .Add("GROUP_NAME")
                    End With
                End With

                For Each oParameter As ICodeParameter In _Parameters
                    ' For a column reference, Value names a cell of the current row. That cell
                    ' filters the PSM_GROUP column of the same name. With no row, or a null cell,
                    ' the filter is left out and the list is wider.
                    If oParameter.IsColumnReference Then
                        If _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                            .Parameters.Add(New ParameterItem("PSM_GROUP", oParameter.Value, oParameter.Value, _Row(oParameter.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    Else
                        ' A literal parameter filters column Name by Value. It is skipped when
                        ' either one is null or empty.
                        If Not String.IsNullOrEmpty(oParameter.Name) AndAlso Not String.IsNullOrEmpty(oParameter.Value) Then
                            .Parameters.Add(New ParameterItem("PSM_GROUP", oParameter.Name, oParameter.Name, oParameter.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    End If
                Next

            End With
            Fill(oRequest, "GroupCode", "GROUP_ID", "GROUP_NAME", True, False)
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
