' Defines an information-level notice requiring that either a unit cost or a total cost be entered
' on a transaction. Callers add and remove it themselves, using the per-object key from GetKey,
' since no Assert helper is provided here.
Namespace InventoriedProductInfo
    <Serializable()> Public Class UnitOrTotalCostRequiredForTransactionInfo
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, _
                Nothing, _
                False, _
                "Either unit cost or total cost must be entered.", _
                New String() {})

        End Sub

#Region "Shared Key"

        ''' <summary>
        ''' Key is the object's Guid plus the full type name, which identifies this notice on one
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(UnitOrTotalCostRequiredForTransactionInfo).FullName)
        End Function

#End Region

    End Class

End Namespace
