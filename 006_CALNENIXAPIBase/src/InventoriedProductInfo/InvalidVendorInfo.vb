' Defines an information-level notice stating that the vendor is not a valid customer. GetKey
' supplies the per-object lookup string used to find or remove it.
Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidVendorInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Vendor is not a valid customer.", _
                New String() {})

        End Sub

#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' The key ends with a colon after the type name, matching the format used by every
            ' other issue key in this namespace.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidVendorInfo).FullName)
        End Function

#End Region

    End Class

End Namespace
