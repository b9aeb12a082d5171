' Raises or clears an error-level issue for the invalid sponsor, joint sponsor and location codes
' on a business object. True maps the code to a fixed message and adds a new issue, and an
' unrecognised code exits without touching ValidationIssues. False rebuilds the key with GetKey
' and removes that entry only if Contains finds it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidCustomerIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      ' Example: "INVALID_LOCATION" on one object yields its Guid, a colon, this type's full name,
      ' a colon and "INVALID_LOCATION".
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' Sponsor, joint sponsor and location each have their own key and clear independently. The
    ''' inactive codes live in InactiveCustomerIssue, so clearing one type never removes the other.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String)
      ' Starts empty; every path that reaches Add has replaced it with one of the three messages.
      Dim Message As String = ""
      If Expression Then
        Select Case PropertyName
          Case "INVALID_SPONSOR"
            Message = "Invalid sponsor."
          Case "INVALID_JOINT_SPONSOR"
            Message = "Invalid joint sponsor."
          Case "INVALID_LOCATION"
            Message = "Invalid location."
          Case Else
            Exit Sub
        End Select
        BusinessObject.ValidationIssues.Add(New InvalidCustomerIssue(BusinessObject, PropertyName, Message))
      Else
        Dim Key As String = GetKey(BusinessObject, PropertyName)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class
End Namespace
