' Defines an information-level notice saying that the warehouse and bin location chosen are not
' assigned to this product. It also provides shared helpers that manage the notice on a business
' object. Assert adds the notice or clears it under the key from GetKey. Because Assert adds only
' when nothing is stored under that key, repeated true calls through Assert leave a single notice.
Namespace InventoriedProductInfo
    <Serializable()> Public Class BinNotAssignedToThisProductInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "This Warehouse and the Bin Location is not assigned to this product. Please specify another Bin Location", _
                New String() {})

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(BinNotAssignedToThisProductInfo).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' Item yields Nothing when no issue is stored under this key; the add happens only
                ' then, so asserting true twice does not stack two copies.
                If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New BinNotAssignedToThisProductInfo(BusinessObject))
                End If
            Else
                ' A false expression clears whatever issue is stored under this object's key for
                ' this class.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

#End Region

    End Class

End Namespace
