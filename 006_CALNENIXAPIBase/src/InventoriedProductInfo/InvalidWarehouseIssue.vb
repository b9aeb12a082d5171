Namespace InventoriedProductInfo
    ''' <summary>
    ''' Error-level issue raised by InventoryProductDetail warehouse validation. There is no Assert
    ''' helper; callers manage it themselves.
    ''' </summary>
    <Serializable()> Public Class InvalidWarehouseIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase



        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                "Warehouse is invalid", _
                New String() {})

        End Sub


#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name, which identifies this issue kind on
        ''' one object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidWarehouseIssue).FullName)
        End Function

#End Region
    End Class

End Namespace
