' Defines a warning that lists unmet required or prerequisite products. The constructor chooses a
' caption and a lead-in sentence from the type code, and the caller then adds one bullet line per
' missing product with AddUnfulfilledProduct.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Issue to unfulfilled pre-requisties in a product
    ''' </summary>
    <Serializable()> _
    Public Class UnfulfilledPreRequisiteIssue
        Inherits IssueBase

        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PreqType As String)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False

            ' Only "REQD", "PREREQ" and "PREREQ_OR" are matched, using Utilities.StringsEqual. Any
            ' other code leaves Caption and Message as the base set them.
            If Utilities.StringsEqual(PreqType, "REQD") Then
                Caption = "Required Products Issue"
                Message = "The following required product(s) needs to be purchased:"
            ElseIf Utilities.StringsEqual(PreqType, "PREREQ") Then
                Caption = "Pre-Requisite Products Issue"
                Message = "The following required product(s) has not been purchased by the customer:"
            ElseIf Utilities.StringsEqual(PreqType, "PREREQ_OR") Then
                Caption = "Pre-Requisite Products Issue"
                Message = "Either of the following product(s) has not been purchased by the customer:"
            End If

        End Sub

        ''' <summary>
        ''' Get Key
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has the form "<guid>:<type name>:". The prerequisite type is not part of it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UnfulfilledPreRequisiteIssue).FullName)
        End Function

        ''' <summary>
        ''' Each call adds a new line to Message. For example, after "REQD", calling with "A100" and
        ''' "Widget" adds a line break and then "   *    A100-Widget". Calls stack in the order they
        ''' are made.
        ''' </summary>
        Public Sub AddUnfulfilledProduct(ByVal ProductCode As String, ByVal ProductName As String)
            Message = Message & Common.Functions.NewLine + "   *    " + ProductCode + "-" + ProductName
        End Sub

    End Class

End Namespace
