' Defines an error-level issue raised when a pre-order available date is earlier than the
' product's available date. Unlike its siblings, the constructor calls the single-argument base
' constructor and then sets severity, response flag, caption and message through base properties.
' Assert adds the issue on a true expression. On a false expression it removes the issue only
' after Contains confirms the key is present.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidPreOrderDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The base call receives only the object; every other issue setting comes from the
            ' assignments that follow.
            MyBase.New(BusinessObject)
            MyBase.Severity = IssueSeverityEnum.Error
            MyBase.ResponseRequired = False
            MyBase.Caption = "Invalid Date Issue"
            MyBase.Message = "Pre-Order Available Date cannot be earlier than the product Available Date."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:",
                BusinessObject.Guid,
                GetType(InvalidPreOrderDateIssue).FullName)
        End Function
        ''' <summary>
        ''' This method takes the concrete BusinessObject type, so a caller holding only an
        ''' IBusinessObject must cast before calling.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPreOrderDateIssue(BusinessObject))
            Else
                Dim strKey As String = GetKey(BusinessObject)
                ' When the key is absent the removal is skipped, so clearing an issue that was
                ' never raised does nothing.
                If BusinessObject.ValidationIssues.Contains(strKey) Then
                    BusinessObject.ValidationIssues.Remove(strKey)
                End If
            End If
        End Sub
    End Class

End Namespace
