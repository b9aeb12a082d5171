' Carries a renewal failure as an issue of Disaster severity whose whole message comes from the
' caller. Assert adds it on a true expression and otherwise removes an existing entry found under
' the key from GetKey.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class ErrorOnRenewalIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Disaster
            Caption = "Renewal Issue"
            ' The message is exactly what the caller passes, with none of the fallback text that
            ' BadgeNotLinkedToBoothIssue has.
            Message = ErrorMessage
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ErrorMessage As String)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New ErrorOnRenewalIssue(BusinessObject, ErrorMessage))
                Else

                    ' Because Contains is checked first, clearing an issue that was never raised
                    ' leaves the collection unchanged.
                    Dim sKey As String = ErrorOnRenewalIssue.GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorOnRenewalIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
