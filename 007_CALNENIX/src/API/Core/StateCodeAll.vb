' Builds the StateCode list, then adds one more item with value [ALL] and text "All States".
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace API.Core

<Serializable, System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class StateCodeAll : Inherits StateCode

#Region "Constructors"
  Public Sub New(ByVal oBusinessContext As BusinessContext)
    MyBase.New(oBusinessContext)
  End Sub
  Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, oBusinessObject As BusinessObject)
    ' Passing oBusinessObject on lets StateCode keep it in _BusinessObject.
    MyBase.New(Row, ColumnName, oBusinessObject)
  End Sub
#End Region

#Region "Overrides"
  Protected Overrides Sub FillList()
    MyBase.FillList()

    '#### Added [All States] Item
    List.Add("[ALL]", "All States")
  End Sub

#End Region
End Class

End Namespace
