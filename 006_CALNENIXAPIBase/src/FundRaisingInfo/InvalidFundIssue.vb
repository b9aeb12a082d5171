' Represents an invalid fund as an error on a business object. Assert adds it when the caller's
' check is true and removes it by key when the check is false.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Fund."
''' </summary> 
<Serializable()> _
Public Class InvalidFundIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Fund.")
    End Sub

    ''' <summary>
    ''' Renaming or moving this class changes the key, because the type's full name is part of it.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidFundIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFundIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Expression must mean "invalid": passing an unnegated validity test would flag valid funds.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFundIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
