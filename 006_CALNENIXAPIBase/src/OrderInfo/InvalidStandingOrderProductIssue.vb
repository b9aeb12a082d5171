' Defines a warning that the parent product chosen for standing-order components is not of the
' standing-order product type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
    Public Class InvalidStandingOrderProductIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Standing Order Product Issue"
            Message = "The parent product to which you are trying to add standing order components does not belong to Standing Order product type."
        End Sub

        ''' <summary>
        ''' The key has the form "&lt;guid&gt;:&lt;type name&gt;:", with one key per business
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStandingOrderProductIssue).FullName)
        End Function
    End Class
End Namespace
