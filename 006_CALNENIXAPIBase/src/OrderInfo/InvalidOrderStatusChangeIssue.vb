' Warns that a property of a business object may not move from one value to another, optionally
' with a reason on a new line. Add always builds a fresh issue and drops it again if the stored
' entry shows Responded. Assert adds an issue, or on a false expression removes the entry under
' GetKey's property-based key.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo

<Serializable()> Public Class InvalidOrderStatusChangeIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal NewValue As String, ByVal OldValue As String)
        MyBase.New(BusinessObject, PropertyName)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Invalid Status Change Issue"
        ' E.g. PropertyName Status, NewValue Closed, OldValue Open gives "Status cannot be changed
        ' from Open to Closed."; the parameters arrive new-then-old.
        Message = PropertyName & " cannot be changed from " & OldValue & " to " & NewValue & "."
    End Sub

    Private _InvalidChangeReason As String
    Public Property InvalidChangeReason() As String
        Get
            Return _InvalidChangeReason
        End Get
        Set(value As String)
            _InvalidChangeReason = value
            ' Each assignment appends another line to the current message rather than replacing an
            ' earlier reason.
            Message = Message & System.Environment.NewLine & _InvalidChangeReason
        End Set
    End Property

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidOrderStatusChangeIssue).FullName, PropertyName)
    End Function

    Public Shared Sub Add(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, _
                            ByVal PropertyName As String, ByVal NewValue As String, ByVal OldValue As String, _
                            Optional ByVal InvalidChangeReason As String = "")
        Dim objIssue As CALNENIX.API.Base.OrderInfo.InvalidOrderStatusChangeIssue

        objIssue = New CALNENIX.API.Base.OrderInfo.InvalidOrderStatusChangeIssue(oBusinessObject, PropertyName, NewValue, OldValue)

        ' The default empty reason adds nothing; the reason is appended directly, not through the
        ' property, so InvalidChangeReason stays unset.
        If InvalidChangeReason.Length > 0 Then
            objIssue.Message = objIssue.Message & System.Environment.NewLine & InvalidChangeReason
        End If

        'add issue
        oBusinessObject.ValidationIssues.Add(objIssue)
        ' The entry stored under the issue's own Key is read back; if it reports Responded, it is
        ' removed.
        If oBusinessObject.ValidationIssues.Contains(objIssue.Key) Then
            If oBusinessObject.ValidationIssues.Item(objIssue.Key).Responded = True Then
                oBusinessObject.ValidationIssues.Remove(objIssue.Key)
            End If
        End If
    End Sub

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal PropertyName As String, ByVal NewValue As String, ByVal OldValue As String)
        Dim strIssueGUID As String
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOrderStatusChangeIssue(BusinessObject, PropertyName, NewValue, OldValue))
            Else
                strIssueGUID = GetKey(BusinessObject, PropertyName)
                ' Removal happens only when an entry under the key exists.
                If BusinessObject.ValidationIssues.Contains(strIssueGUID) Then
                    BusinessObject.ValidationIssues.Remove(strIssueGUID)
                End If
            End If
        End If
    End Sub

End Class
End Namespace
