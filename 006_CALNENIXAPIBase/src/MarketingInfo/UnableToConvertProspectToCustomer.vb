' Reports, as an Error on a business object, a failed prospect-to-customer conversion, appending
' the caller's detail text to a fixed message after a line break. Assert adds it once per object
' on True and removes it by GetKey on False.
Namespace MarketingInfo
    <Serializable()>
    Public Class UnableToConvertProspectToCustomer
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag As String)
            MyBase.new(BusinessObject)
            Me.Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Error
            Me.ResponseRequired = False
            ' With MessageTag "timeout", Message becomes the fixed text, then Environment.NewLine,
            ' then "timeout".
            Me.Message = "Unable to convert the prospect to customer. Error Details : " & Environment.NewLine & MessageTag
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' Like the other issue keys, this key ends with a colon, as the issue's own key does.
            ' Assert adds and removes with this same key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UnableToConvertProspectToCustomer).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal MessageTag As String)
            If Expression Then
                ' An issue already present keeps its original MessageTag, so a later True assert
                ' with new detail text changes nothing.
                If BusinessObject.ValidationIssues(UnableToConvertProspectToCustomer.GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New UnableToConvertProspectToCustomer(BusinessObject, MessageTag))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(UnableToConvertProspectToCustomer.GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
