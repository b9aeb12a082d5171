' Error-level issue raised when the contract picked as primary is already linked to another
' primary group. It sets severity, response flag, caption and message after a one-argument base
' constructor. Its Assert also drops an issue that has already been responded to, and it checks
' Contains before removing.
Imports System.Xml.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable>
    Public Class PrimaryContractIsInvalid
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            MyBase.Severity = IssueSeverityEnum.Error
            MyBase.ResponseRequired = False
            MyBase.Caption = "Invalid contract Issue"
            ' The format string has no placeholders, so the message is the literal text.
            MyBase.Message = String.Format("The selected Contract is already linked to another Primary group. Primary group has to be a contract which is not part of a group")

        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryContractIsInvalid).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            ' The key is computed once and reused for the lookup, the removal and the Contains
            ' check.
            Dim key As String = GetKey(BusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New PrimaryContractIsInvalid(BusinessObject))
                ' Reading the entry right after Add relies on the collection holding it under this
                ' key. If that entry reports Responded, it is removed at once.
                If BusinessObject.ValidationIssues(key).Responded Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            Else
                ' Guarded by Contains, so Remove runs only when the key is present.
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub
    End Class
End Namespace
