' Defines an information-level notice stating that a quantity must be positive or negative but not
' zero. Callers add it directly, and GetKey gives the string used to find or remove it per object.
Namespace InventoriedProductInfo
    <Serializable()> Public Class QuantityMustNotBeZeroInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Quantity must be either greater than zero or less than zero.", _
                New String() {})

        End Sub

#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' The type name in the key keeps this notice separate from
            ' QuantityMustBeGreaterThanZeroInfo on the same object.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(QuantityMustNotBeZeroInfo).FullName)
        End Function

#End Region

    End Class

End Namespace
