' Error-level validation issue for an invalid organization unit. GLCompany asserts it after each
' OrganizationUnitId change, passing True when the unit cannot be resolved. Assert adds an
' instance in that case and removes the keyed entry otherwise.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
''' <summary>
''' Exposing Account issue if the organization unit is invalid
''' </summary>
<Serializable()>
Public Class InvalidOrgUnitSpecifiedForCompany
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Organization Unit Specified")
    End Sub

    ''' <summary>
    ''' The key joins the object's Guid and this type's full name, so the same text matches the
    ''' object's entry on removal.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.InvalidOrgUnitSpecifiedForCompany).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.InvalidOrgUnitSpecifiedForCompany(BusinessObject))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
