' Reports CE credit errors on a business object through two Assert overloads that share one key.
' One overload takes the caller's message; the other builds the message from customer and program
' identifiers. A false condition removes the issue under that key, whichever overload raised it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace TranscriptInfo
  <Serializable()>
  Public Class InvalidCECreditIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCECreditIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, Message As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidCECreditIssue(BusinessObject, Message))
      Else
        Dim Key As String = GetKey(BusinessObject)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, MasterCustomerId As String, SubCustomerId As Integer, ProgramId As String)
      If Expression Then
        ' Example: MasterCustomerId "M1", SubCustomerId 2 and ProgramId "P9" give "CE Credits for
        ' M1-2 can not exceed the maximum allowed CE Credits defined for Program P9."
        BusinessObject.ValidationIssues.Add(New InvalidCECreditIssue(BusinessObject, $"CE Credits for {MasterCustomerId}-{SubCustomerId} can not exceed the maximum allowed CE Credits defined for Program {ProgramId}."))
      Else
        Dim Key As String = GetKey(BusinessObject)
        If BusinessObject.ValidationIssues.Contains(Key) Then BusinessObject.ValidationIssues.Remove(Key)
      End If
    End Sub

  End Class
End Namespace
