' Flags, as an Error, a household with more than one head of household. Callers count the heads
' and pass the result to Assert. A true value adds a new instance on each call with no Contains
' check, and a false value removes the entry at the Guid-and-type-name key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Public Class MultipleHeadOfHouseholdIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Multiple head of households are defined. Only one member can be head of household.")
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MultipleHeadOfHouseholdIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New MultipleHeadOfHouseholdIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
