' Adds or clears an error-severity issue on a business object whose currency does not suit the
' chosen receipt type. Assert takes the caller's evaluated condition. True adds the issue, and
' False removes it by the Guid-based key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class CurrencyNotValidForReceiptType
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Currency is not valid for selected receipt type")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key holds neither the currency nor the receipt type, so one entry per object
            ' covers every failing combination.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CurrencyNotValidForReceiptType).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CurrencyNotValidForReceiptType(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class

End Namespace
