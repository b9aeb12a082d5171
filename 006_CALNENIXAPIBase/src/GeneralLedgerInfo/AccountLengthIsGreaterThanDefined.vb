' Validation issue reporting that an account is longer than the defined account length. Assert
' keeps it in step with a condition: true adds a new instance to the object's ValidationIssues,
' and false removes the entry whose key GetKey builds.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()>
Public Class AccountLengthIsGreaterThanDefined
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Account Length should not be greater than defined Account Length.")
    End Sub


    ''' <summary>
    ''' The key is the object's Guid and this type's full name, each followed by a colon, so removal
    ''' needs no instance of the issue.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.AccountLengthIsGreaterThanDefined).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.AccountLengthIsGreaterThanDefined(BusinessObject))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
