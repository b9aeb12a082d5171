' Defines a warning, needing no user response, which tells the customer they are already signed up
' for the named product and that it will be removed from the order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
    Public Class CertificationExistsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal ProductName As String)

            MyBase.New(BusinessObject)


            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Contract Issue"
            ' The product name is built into the text once, at construction, so nothing in this
            ' class can rename it later.
            Message = "Sorry, it appears that you are already signed up for this program: " & ProductName & ". It will be removed from your order."

        End Sub


        ''' <summary>
        ''' The key has the form "&lt;guid&gt;:&lt;type name&gt;:", with one key per business
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CertificationExistsIssue).FullName)
        End Function


    End Class
End Namespace
