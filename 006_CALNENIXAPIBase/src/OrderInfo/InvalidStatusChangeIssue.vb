' Builds a warning-level validation issue stating that a property cannot move from one value to
' another, and that needs no response. The shared Add builds the issue and appends an optional
' reason to its message. It then adds the issue to the object's ValidationIssues. If the issue
' stored under its key is already marked as responded, Add removes it again.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

  <Serializable()>
  Public Class InvalidStatusChangeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Private _InvalidChangeReason As String

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String, NewValue As String, OldValue As String)
      MyBase.New(BusinessObject, PropertyName)
      Severity = IssueSeverityEnum.Warning
      ResponseRequired = False
      Caption = "Invalid Status Change Issue"
      Message = String.Concat(PropertyName, " cannot be changed from ", OldValue, " to ", NewValue, ".")
    End Sub

    Public Property InvalidChangeReason() As String
      Get
        Return _InvalidChangeReason
      End Get
      Set(ByVal value As String)
        _InvalidChangeReason = value
        ' Each assignment appends another line to Message, so setting the reason twice leaves both
        ' reasons in the text.
        Message = Message & Environment.NewLine & _InvalidChangeReason
      End Set
    End Property

    Public Shared Shadows Function GetKey(BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String) As String
      ' Key format is "{Guid}:{type full name}:{PropertyName}", so each property of one object
      ' gets its own key.
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidStatusChangeIssue).FullName, PropertyName)
    End Function

    Public Overloads Shared Sub Add(oBusinessObject As CALNENIX.API.Core.IBusinessObject, UniqueKey As String, PropertyName As String, NewValue As String, OldValue As String, Optional InvalidChangeReason As String = "")
      Dim oIssue As New CALNENIX.API.Base.OrderInfo.InvalidStatusChangeIssue(oBusinessObject, PropertyName, NewValue, OldValue)
      ' An empty reason, the default, leaves the message as the constructor built it.
      If InvalidChangeReason.Length > 0 Then
        oIssue.Message = oIssue.Message & Environment.NewLine & InvalidChangeReason
      End If
      oBusinessObject.ValidationIssues.Add(oIssue)
      If oBusinessObject.ValidationIssues.Contains(oIssue.Key) Then
        If oBusinessObject.ValidationIssues.Item(oIssue.Key).Responded Then
          oBusinessObject.ValidationIssues.Remove(oIssue.Key)
        End If
      End If
    End Sub

  End Class

End Namespace
