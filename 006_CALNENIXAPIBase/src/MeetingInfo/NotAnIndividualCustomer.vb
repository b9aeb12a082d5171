' Error-severity issue stating that a customer record is not an individual, with the message built
' from a label the caller supplies. Assert adds a new issue when its expression is true and
' removes the GetKey entry when it is false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable> _
Public Class NotAnIndividualCustomer
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal CustomerType As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, CustomerType & " is not an Individual.", New String() {})
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotAnIndividualCustomer).FullName)
    End Function

    ''' <summary>
    ''' CustomerType defaults to "Customer", which gives "Customer is not an Individual."; passing
    ''' "Vendor" would give "Vendor is not an Individual."
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional ByVal CustomerType As String = "Customer")
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NotAnIndividualCustomer(BusinessObject, CustomerType))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
