' Defines an alert, shown when a product's packing slip is already printed, that asks whether to
' withdraw the slip and cancel anyway. The user must answer Yes or No.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace OrderInfo
    ''' <summary>
    ''' Issue raised when the packing slip has already been printed
    ''' </summary>
    <Serializable()> _
    Public Class PackingSlipAlreadyPrintedIssue
        Inherits IssueBase

        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ProductCode As String)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.InformationalAlert
            ResponseRequired = True
            Caption = "Packing Slip already printed Issue"
            Message = "Packing Slip for " & ProductCode & " has been printed. Do you want to withdraw the packing slip and cancel anyway?"

            ' Unlike the other Yes/No issues, no DefaultResponse is set here, and both responses
            ' carry Nothing as their second argument.
            Responses.Add(New IssueResponse(StandardResponseEnum.Yes, Nothing, "Yes - Cancel the ordered product"))
            Responses.Add(New IssueResponse(StandardResponseEnum.No, Nothing, "No - Do not cancel the order"))

        End Sub

        ''' <summary>
        ''' Get key
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has the form "<guid>:<type name>:". The product code is not part of it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PackingSlipAlreadyPrintedIssue).FullName)
        End Function

    End Class

End Namespace
