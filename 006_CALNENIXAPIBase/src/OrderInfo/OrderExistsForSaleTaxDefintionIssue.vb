' Prevents a field of a sales tax definition from changing once orders use that definition, by
' raising a serious issue that names the field. Assert adds the issue when the expression is true
' and clears it otherwise.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class OrderExistsForSaleTaxDefintionIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, ColumName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "Order exists for tax definition Issue"
            ' ColumName is inserted as given, so "Rate" yields "Order already exists for this
            ' definition therefore Rate value cannot be changed."
            Message = "Order already exists for this definition therefore " & ColumName & " value cannot be changed."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, ColumName As String)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New OrderExistsForSaleTaxDefintionIssue(BusinessObject, ColumName))
                Else
                    ' The key carries no column name, so clearing removes the issue whichever
                    ' column raised it.
                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsForSaleTaxDefintionIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
