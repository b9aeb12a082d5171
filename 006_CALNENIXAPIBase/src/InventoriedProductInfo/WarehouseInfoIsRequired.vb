' Defines an information-level notice stating that a warehouse must be entered. Assert adds a new
' instance whenever the expression is true and removes the one stored under the GetKey key when it
' is false. Callers pass "warehouse is missing" as the expression.
Namespace InventoriedProductInfo
    <Serializable()> Public Class WarehouseInfoIsRequired
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Warehouse must be entered.", _
                New String() {})

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(WarehouseInfoIsRequired).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' Unlike the other information notices with Assert helpers, no Item lookup
                ' precedes this add, so what happens on a repeated true call is left to
                ' ValidationIssues.Add.
                BusinessObject.ValidationIssues.Add(New WarehouseInfoIsRequired(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
