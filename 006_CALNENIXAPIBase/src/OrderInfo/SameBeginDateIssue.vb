' Flags on a business object collection a by-price schedule and a by-weight schedule that share a
' begin date, as a minor issue that needs no response. Assert checks Contains before adding and
' before removing, so repeated calls keep one copy.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <System.Serializable()>
    Public Class SameBeginDateIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            MyBase.New(Nothing)
            Severity = IssueSeverityEnum.Minor
            ResponseRequired = False
            Caption = "Schedule Begin Date Issue"
            Message = String.Concat("By Schedule by Price and By Schedule by Weight cannot have same Begin Date.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            ' With no Guid, the key starts with a colon and so differs from object-level keys; a
            ' Nothing collection fails in Assert at ValidationIssues, not here.
            Return String.Format(":{0}:", GetType(SameBeginDateIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            Dim sKey = GetKey(BusinessObjectCollection)
            If Expression Then
                If BusinessObjectCollection.ValidationIssues.Contains(sKey) = False Then
                    BusinessObjectCollection.ValidationIssues.Add(New SameBeginDateIssue(BusinessObjectCollection))
                End If
            Else
                If BusinessObjectCollection.ValidationIssues.Contains(sKey) Then
                    BusinessObjectCollection.ValidationIssues.Remove(sKey)
                End If
            End If

        End Sub
    End Class
End Namespace
