' Warns that the rate code on a replacement-issue order line cannot change to a rate lacking the
' replacement-issue audit type. Assert adds the fixed-text issue when its expression is true and
' otherwise removes the entry under GetKey. It ignores a Nothing object.
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo

<Serializable()> Public Class InvalidRateCodeIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Invalid Rate  Change Issue"
        ' String.Format with no arguments returns the text as is.
        Message = String.Format("Rate Code for an order line for a replacement issue for an audited publication cannot be changed to a rate that does not have a replacement issue (RI) audit type code. ")
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRateCodeIssue).FullName)
    End Function

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If BusinessObject IsNot Nothing Then
            Dim strIssueGUID As String = GetKey(BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRateCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(strIssueGUID)
            End If
        End If
    End Sub

End Class
End Namespace
