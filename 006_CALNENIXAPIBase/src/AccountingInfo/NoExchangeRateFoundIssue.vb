' Adds or clears an information-severity issue on a business object when no exchange rate is
' found. Assert adds it when the caller's condition is True and removes it by the Guid-based key
' otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class NoExchangeRateFoundIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Uses Information severity. The text comes from subsystem "FAR" entry 41 rather than
            ' a literal string.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "FAR", 41)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoExchangeRateFoundIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NoExchangeRateFoundIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region


    End Class

End Namespace
