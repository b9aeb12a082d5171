Namespace InventoriedProductInfo
    ''' <summary>
    ''' To show the fields read only
    ''' When Direct Inventory Update flag is not turned on
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class ReadOnlyForDirectInventoryUpdateInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' The quantity setters of InventoryProductDetail add this notice when they refuse a write
        ''' and remove it when they accept one.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Inventory flags can not be updated directly", _
                New String() {})

        End Sub

#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(ReadOnlyForDirectInventoryUpdateInfo).FullName)
        End Function

#End Region

    End Class

End Namespace
