' Flags, as an Error, tax exemption dates where the begin date falls after the end date. Assert
' adds a new issue when its condition is true. Otherwise it removes the issue keyed by the
' business object's Guid and this type's full name.
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
Public Class TaxExemptDatesIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Begin Date can not be greater than the End Date.")
    End Sub

    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TaxExemptDatesIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New TaxExemptDatesIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class
End Namespace
