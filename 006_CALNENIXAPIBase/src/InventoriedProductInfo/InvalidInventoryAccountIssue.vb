Namespace InventoriedProductInfo
    ''' <summary>
    ''' Error-level issue for an invalid inventory account. There is no Assert helper, so callers
    ''' add and remove it directly.
    ''' </summary>
    <Serializable()> Public Class InvalidInventoryAccountIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                "Inventory account is invalid", _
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
                GetType(InvalidInventoryAccountIssue).FullName)
        End Function

#End Region

    End Class

End Namespace
