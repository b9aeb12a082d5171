Namespace OrderInfo
''' <summary>
''' Manual Ship attribute shouldn't change if status is confirmed and if status is not confirmed Manual ship check box is disabled. Hence this issue wil never occur
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class InvalidManualShipChangeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <summary>
    ''' Information only, and no response is required. A period is appended after strMessage, so
    ''' strMessage should not end with one.
    ''' </summary>
    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String, ByVal strMessage As String)
        MyBase.New(BusinessObject, PropertyName)
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Information
        ResponseRequired = False
        Caption = "Invalid Manual Ship Change Issue"
        Message = PropertyName & " cannot be changed. " & strMessage & "."
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        ' Key is "<guid>:<full type name>:<property>".
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidManualShipChangeIssue).FullName, PropertyName)
    End Function

    Public Shared Sub Add(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, ByVal PropertyName As String, ByVal strMessage As String)
        Dim objIssue As CALNENIX.API.Base.OrderInfo.InvalidManualShipChangeIssue
        Dim blnIssueExists As Boolean = False

        ' The lookup uses the key from GetKey for this object and property. When an entry under that
        ' key exists, nothing is added and that entry is left unchanged.
        If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject, PropertyName)) Then
            objIssue = oBusinessObject.ValidationIssues.Item(GetKey(oBusinessObject, PropertyName))
            blnIssueExists = True
        Else
            objIssue = New CALNENIX.API.Base.OrderInfo.InvalidManualShipChangeIssue(oBusinessObject, PropertyName, strMessage)
        End If

        'add issue
        If Not blnIssueExists Then
            oBusinessObject.ValidationIssues.Add(objIssue)
            ' If the entry stored under the new issue's key has already been responded to, it is
            ' removed.
            If oBusinessObject.ValidationIssues.Contains(objIssue.Key) Then
                If oBusinessObject.ValidationIssues.Item(objIssue.Key).Responded = True Then
                    oBusinessObject.ValidationIssues.Remove(objIssue.Key)
                End If
            End If
        End If

    End Sub

End Class
End Namespace
