' Reports on a collection, as a minor issue needing no response, that two rows define overlapping
' price or weight ranges. Assert adds the issue only when it is absent and removes it only when it
' is present.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <System.Serializable()>
    Public Class RangeOverlapIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            ' Passing Nothing gives the issue no owning business object; the issue lives in the
            ' collection's own ValidationIssues.
            MyBase.New(Nothing)
            Severity = IssueSeverityEnum.Minor
            ResponseRequired = False
            Caption = "Range Overlap Issue"
            Message = String.Concat("Price or weight range defined in two rows overlaps.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            ' The key depends only on the type, being ":" plus the full type name plus ":", so a
            ' collection's list holds this issue under one fixed key.
            Return String.Format(":{0}:", GetType(RangeOverlapIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            Dim sKey = GetKey(BusinessObjectCollection)
            If Expression Then
                If BusinessObjectCollection.ValidationIssues.Contains(sKey) = False Then
                    BusinessObjectCollection.ValidationIssues.Add(New RangeOverlapIssue(BusinessObjectCollection))
                End If
            Else
                If BusinessObjectCollection.ValidationIssues.Contains(sKey) Then
                    BusinessObjectCollection.ValidationIssues.Remove(sKey)
                End If
            End If

        End Sub
    End Class
End Namespace
