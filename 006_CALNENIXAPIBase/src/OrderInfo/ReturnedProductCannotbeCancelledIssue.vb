' Defines a warning, needing no user response, that the named product has been returned and cannot
' be cancelled.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
    Public Class ReturnedProductCannotbeCancelledIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ProductCode As String)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Returned Product Issue"
            Message = ProductCode & " has been returned and cannot be cancelled."
        End Sub


        ''' <summary>
        ''' The key has the form "&lt;guid&gt;:&lt;type name&gt;:", so the product code does not
        ''' make keys differ.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReturnedProductCannotbeCancelledIssue).FullName)
        End Function
    End Class
End Namespace
