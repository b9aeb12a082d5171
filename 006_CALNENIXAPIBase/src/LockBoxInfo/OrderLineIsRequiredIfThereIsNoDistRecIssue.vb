' Defines an error-severity validation issue requiring an order line number when no additional
' receipt distribution record exists. Callers compute that condition and pass it to Assert, which
' adds the issue when it is true and otherwise removes the existing entry through the
' Guid-and-type key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace LockBoxInfo

<Serializable()>
Public Class OrderLineIsRequiredIfThereIsNoDistRecIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Order Line Number is required for Validation if there is no record in the Aditional Receipt Distribution.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderLineIsRequiredIfThereIsNoDistRecIssue).FullName)
    End Function
    ''' <summary>
    ''' Because true adds and false removes under one key, re-running validation after the user
    ''' fixes the data clears the message.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OrderLineIsRequiredIfThereIsNoDistRecIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
