' Defines a warning that the paid badge product being added is unavailable as of today, inactive
' or invalid. No user response is needed.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
  Public Class InvalidBadgeProductIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Badge Product Issue"
            Message = "The paid badge product you are trying to add for the order is either not available as of today or Inactive or Invalid."
        End Sub

        ''' <summary>
        ''' The key has the form "&lt;guid&gt;:&lt;type name&gt;:", with one key per business
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBadgeProductIssue).FullName)
        End Function
    End Class
End Namespace
