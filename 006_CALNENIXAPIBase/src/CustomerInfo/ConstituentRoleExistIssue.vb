' Reports, as an Error, that a constituent has no constituent role defined. Callers pass the
' failing condition to Assert. When it is true, Assert adds a new issue; when it is false, Assert
' removes by the Guid-based key that GetKey returns.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Public Class ConstituentRoleExistIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "At least one constituent role must be defined for a constituent.")

    End Sub
#End Region
#Region "Shared Methods"
    ''' <summary>
    ''' For Guid g the key is "g:CALNENIX.API.Base.CustomerInfo.ConstituentRoleExistIssue:", and
    ''' Assert removes by this text.
    ''' </summary>
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConstituentRoleExistIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        ' A new instance is added on every true call, because this class does not check whether
        ' the key is already present.
        BusinessObject.ValidationIssues.Add(New ConstituentRoleExistIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
