' Flags, as an Error, a household constituent that is not an active constituent of the HOUSEHOLD
' customer class. The class carries only the fixed message. Callers decide the condition and pass
' it to Assert, which adds on true and removes by the key from GetKey on false.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidHouseholdConstituentIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid household constituent; it should be an active constituent with a customer class of 'HOUSEHOLD'.")

    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      ' For Guid g the key is "g:<full type name>:".
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidHouseholdConstituentIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidHouseholdConstituentIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
