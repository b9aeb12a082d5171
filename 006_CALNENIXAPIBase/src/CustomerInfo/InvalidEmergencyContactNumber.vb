' Flags, as an Error, an emergency contact number that contains letters. Unlike the other issues
' that pass a fixed message, it uses the one-argument base constructor and then sets Severity,
' Caption and Message. GetKey and Assert follow the usual pattern of adding or removing by Guid
' plus type name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidEmergencyContactNumber
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject)
      Me.Severity = IssueSeverityEnum.Error
      Me.Caption = "Invalid Emergency Contact Number"
      Me.Message = "Emergency contact number must not have any alphabet."

    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEmergencyContactNumber).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidEmergencyContactNumber(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class
End Namespace
