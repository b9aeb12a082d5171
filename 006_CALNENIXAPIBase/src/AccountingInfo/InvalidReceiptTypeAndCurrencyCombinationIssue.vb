' Adds or clears an error-severity issue on a business object whose receipt type and currency
' combination is not valid for its batch. Assert takes the caller's evaluated condition. It adds
' the issue or removes it by the key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class InvalidReceiptTypeAndCurrencyCombinationIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Receipt Type and Currency combination not valid for batch")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Keyed only by the object's Guid and this type name, so the particular type and
            ' currency pair does not change the key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidReceiptTypeAndCurrencyCombinationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidReceiptTypeAndCurrencyCombinationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class

End Namespace
