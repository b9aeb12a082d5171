' Yes/no issue about a contract flag, carrying a caller-supplied message. Assert adds it when its
' expression is true and otherwise removes the entry keyed by the object's Guid and this type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class ContractFlagIssue
        Inherits YesNoIssue
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' Message is assigned after the base call, which received an empty string, so the
            ' caller's text is the one kept.
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = Message
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ContractFlagIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ContractFlagIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
