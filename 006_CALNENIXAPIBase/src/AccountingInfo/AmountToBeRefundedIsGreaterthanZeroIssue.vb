' Adds or clears an error-severity issue on a business object whose refund amount is not above
' zero. Assert takes a condition the caller has already evaluated. True adds a fresh issue. False
' removes any existing one under the key that GetKey builds.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class AmountToBeRefundedIsGreaterthanZeroIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Refund amount should be greater than zero.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key uses only the object's Guid and this type name. Two different objects get
            ' keys that differ only in the Guid part, and repeated checks on one object reuse the
            ' same key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountToBeRefundedIsGreaterthanZeroIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AmountToBeRefundedIsGreaterthanZeroIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
