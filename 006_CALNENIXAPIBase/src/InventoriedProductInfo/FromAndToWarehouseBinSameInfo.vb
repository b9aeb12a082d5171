' Defines an information-level notice raised when the From and To warehouse or bin location of a
' move are equal. Shared helpers key the notice by object and toggle it. Assert adds the notice
' only if nothing is already stored under the GetKey key, and removes it when the expression is
' false. Callers therefore pass "from equals to" as the expression.
Namespace InventoriedProductInfo
    <Serializable()> Public Class FromAndToWarehouseBinSameInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Both 'From' and 'To' Warehouse/BinLocation must not be the same. Please specify a different value.", _
                New String() {})

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(FromAndToWarehouseBinSameInfo).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' The lookup before adding keeps repeated true assertions from adding a second
                ' copy for the same object.
                If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New FromAndToWarehouseBinSameInfo(BusinessObject))
                End If
            Else
                ' A false expression clears the notice under this object's key, so correcting
                ' either side of the move removes it on the next assert.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
