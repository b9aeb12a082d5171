' Defines an error issue for a write-off amount of zero, and a shared Assert that adds it to or
' removes it from the business object's ValidationIssues collection. A true expression adds the
' issue, but it is dropped again if the stored entry has already been responded to. A false
' expression removes it.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class AmountToWriteOffCannotBeZero
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Amount To WriteOff cannot be zero")
    End Sub

    ''' <summary>
    ''' Assert finds the entry through this string of object Guid and full type name, so changing
    ''' its format changes which entry Remove and Item reach.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountToWriteOffCannotBeZero).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AmountToWriteOffCannotBeZero(BusinessObject))
            ' After the add, the entry under this object's key is read back, and it is removed if
            ' it is marked as responded.
            If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
