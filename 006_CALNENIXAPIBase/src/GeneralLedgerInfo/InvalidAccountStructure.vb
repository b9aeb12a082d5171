' Error-level validation issue asking the user to check the segment start positions and lengths of
' an account structure. Assert adds a new instance to the object's ValidationIssues when its
' condition is true, and otherwise removes the entry under the key from GetKey.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()>
Public Class InvalidAccountStructure
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Account Structure. Check Starting Position and Length of Segments.")
    End Sub

    ''' <summary>
    ''' The key is the object's Guid and this type's full name, separated by colons.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.InvalidAccountStructure).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.InvalidAccountStructure(BusinessObject))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
