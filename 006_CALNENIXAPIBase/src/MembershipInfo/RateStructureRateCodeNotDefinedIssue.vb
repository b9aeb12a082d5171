' Describes an Error-level validation issue for a missing record that matches a given rate
' structure and rate code for a named subsystem's product. All three values are written into the
' message.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class RateStructureRateCodeNotDefinedIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal RateStructure As String, ByVal RateCode As String, ByVal Subsystem As String)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Rate Structure Rate Code Not Defined Issue"
            ' The & operator treats a Nothing argument as an empty string, so a missing value
            ' leaves a gap in the sentence instead of throwing.
            Me.Message = "Record does not exists for rate structure " & RateStructure & " and rate code " & RateCode & " for the " & Subsystem & " product."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Subsystem As String) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RateStructureRateCodeNotDefinedIssue).FullName)
        End Function

    End Class
End Namespace
