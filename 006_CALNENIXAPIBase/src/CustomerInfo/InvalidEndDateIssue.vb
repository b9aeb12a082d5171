' Reports, as an Error, an end date that is earlier than the begin date or later than today.
' Assert's true branch skips adding when the key is already present, so repeated true calls leave
' a single issue. The false branch removes by the same key.
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidEndDateIssue
    Inherits IssueBase

#Region "Constructors"
    Public Sub New(BusinessObject As API.Core.IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "End Date cannot be less than Begin date and greater than current date.")
    End Sub
#End Region

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateIssue).FullName)

    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        ' GetKey is called separately here and in the removal below; both calls produce the same
        ' text for the same object.
        If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
          BusinessObject.ValidationIssues.Add(New InvalidEndDateIssue(BusinessObject))
        End If
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
