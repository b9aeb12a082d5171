' Raises or clears an error-level issue for the inactive sponsor, joint sponsor and location codes
' on a business object. A True expression maps the code to a fixed message and adds a new issue to
' ValidationIssues. False rebuilds the key with GetKey and removes a matching entry if one is
' there.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InactiveCustomerIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InactiveCustomerIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' Each inactive code has its own key. The key also carries this type name, so these issues
    ''' never collide with the invalid-customer codes.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      ' Starts empty, but the Case Else exit keeps an empty message from ever reaching Add.
      Dim Message As String = ""
      If Expression Then
        Select Case PropertyName
          Case "INACTIVE_SPONSOR"
            Message = "Inactive sponsor."
          Case "INACTIVE_JOINT_SPONSOR"
            Message = "Inactive joint sponsor."
          Case "INACTIVE_LOCATION"
            Message = "Inactive location."
          Case Else
            Exit Sub
        End Select
        BusinessObject.ValidationIssues.Add(New InactiveCustomerIssue(BusinessObject, PropertyName, Message))
      Else
        Dim Key As String = GetKey(BusinessObject, PropertyName)
        ' Remove runs only after Contains finds the key; on False the code is not checked, so any
        ' property name is tried.
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class
End Namespace
