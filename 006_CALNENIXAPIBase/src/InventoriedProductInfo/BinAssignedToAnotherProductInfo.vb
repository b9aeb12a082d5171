' Defines an information-level validation notice telling the user that the chosen bin location
' already belongs to another product and that another bin must be picked. GetKey gives the string
' under which this notice is found in, or removed from, a business object's ValidationIssues.
Namespace InventoriedProductInfo
    <Serializable()> Public Class BinAssignedToAnotherProductInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "This Bin Location has been assigned to another product. Please specify another Bin Location", _
                New String() {})

        End Sub

#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' The result has the form Guid, colon, namespace-qualified type name, colon. The
            ' trailing colon is part of the key, so any caller that builds the key by hand must
            ' include it.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(BinAssignedToAnotherProductInfo).FullName)
        End Function

#End Region

    End Class

End Namespace
