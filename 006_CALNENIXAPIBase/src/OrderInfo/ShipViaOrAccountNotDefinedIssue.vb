' Warns that a ship via is not defined or its account is not set up, using caller text or a
' default message. Add works against the key GetKey builds from the object's own UniqueKey. It
' drops a freshly added entry whose stored copy reports Responded.
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
<Serializable()> Public Class ShipViaOrAccountNotDefinedIssue
    Inherits IssueBase
    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, ByVal strMessage As String)
        MyBase.New(BusinessObject, UniqueKey)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Ship Via Not Defined/Account Setup Issue"
        ' An empty strMessage falls back to the default text; any other text is used verbatim.
        If strMessage <> "" Then
            Message = strMessage
        Else
            Message = "Ship Via is not defined or there is an account setup issue"
        End If
    End Sub
    ''' <summary>
    ''' GetKey reads UniqueKey from the business object, while Add's UniqueKey argument reaches only
    ''' the constructor.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Like the issue's own key, this key ends with the UniqueKey that callers pass: "<guid>:<full
        ' type name>:<UniqueKey>".
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ShipViaOrAccountNotDefinedIssue).FullName, BusinessObject.UniqueKey)
    End Function

    Public Shared Sub Add(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, ByVal strMessage As String)
        Dim objIssue As CALNENIX.API.Base.OrderInfo.ShipViaOrAccountNotDefinedIssue
        Dim blnIssueExists As Boolean = False

        ' The lookup uses the key from GetKey for this object. When an entry under that key
        ' exists, nothing is added.
        If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject)) Then
            objIssue = oBusinessObject.ValidationIssues.Item(GetKey(oBusinessObject))
            blnIssueExists = True
        Else
            ' The UniqueKey parameter is passed into the base constructor together with the
            ' object.
            objIssue = New CALNENIX.API.Base.OrderInfo.ShipViaOrAccountNotDefinedIssue(oBusinessObject, UniqueKey, strMessage)
        End If

        If Not blnIssueExists Then
            oBusinessObject.ValidationIssues.Add(objIssue)
            ' This check reads back under the new issue's own Key, not GetKey's string.
            If oBusinessObject.ValidationIssues.Contains(objIssue.Key) Then
                If oBusinessObject.ValidationIssues.Item(objIssue.Key).Responded = True Then
                    oBusinessObject.ValidationIssues.Remove(objIssue.Key)
                End If
            End If
        End If
    End Sub
End Class
End Namespace
