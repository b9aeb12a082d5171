' Defines a minor validation issue that is raised on a business object when a badge is not tied to
' a booth. The shared Assert builds a new issue when its expression is true. Otherwise it removes
' any entry stored under the key from GetKey, which joins the object's Guid and this type's full
' name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <System.Serializable()>
    Public Class BadgeNotLinkedToBoothIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Minor
            Caption = "Badge Not Linked To Booth Issue"
            ' A Nothing or empty ErrorMessage falls back to the fixed text below, and any other
            ' value replaces that text entirely.
            If (Not ErrorMessage Is Nothing) AndAlso ErrorMessage <> "" Then
                Message = ErrorMessage
            Else
                Message = "Badge has to be linked to a booth. To order a paid badge please enter the badge product as a sub product to a booth.)"
            End If
        End Sub
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ErrorMessage As String)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New BadgeNotLinkedToBoothIssue(BusinessObject, ErrorMessage))
                Else

                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BadgeNotLinkedToBoothIssue).FullName)
        End Function
    End Class
End Namespace
