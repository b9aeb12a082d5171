' Warns, without needing a response, that free shipping was set manually although the order misses
' the free-shipping criteria. Assert only adds the issue and never removes one. GetKey gives the
' Guid-and-type-name key under which the issue is stored.
Namespace OrderInfo
    <Serializable()> Public Class FreeShippingRulesMismatch
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a Free Shipping Rules Mismatch Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Free Shipping rules mismatch"

            ' String.Format with no arguments and no braces in the text returns the text
            ' unchanged.
            Me.Message = String.Format("You have chosen to apply Free Shipping manually but free shipping qualification criteria has not been met. Please uncheck the Free Manual Shipping flag to undo your changes if this was not intended.")

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FreeShippingRulesMismatch).FullName)
        End Function
        ''' <summary>
        ''' Adds the issue unconditionally, since there is no expression to test.
        ''' </summary>
        Public Shared Sub Assert(ByVal BusinessObject As Core.BusinessObject)
            BusinessObject.ValidationIssues.Add(New FreeShippingRulesMismatch(BusinessObject))
        End Sub
    End Class
End Namespace
