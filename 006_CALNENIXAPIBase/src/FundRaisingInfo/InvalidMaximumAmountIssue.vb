' Flags a business object whose maximum amount is not greater than its minimum, using a fixed
' error message. The amount comparison stays with the caller, which passes its result to Assert to
' add the issue or remove it by key.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Maximum Amount should be greater than Minimum Amount."
''' </summary> 
<Serializable()> _
Public Class InvalidMaximumAmountIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Maximum Amount should be greater than Minimum Amount.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidMaximumAmountIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMaximumAmountIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Expression is the failure condition, not the validity test: True adds the issue and False
    ''' removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMaximumAmountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
