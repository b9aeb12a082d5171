' A yes/no issue declared through attributes that give subsystem "CUS", a name, a caption, a
' default message and Yes and No options. Assert adds it to, or removes it from, a business
' object, and the constructor lets callers replace the message text.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Namespace CustomerInfo
<ValidationIssueAttribute(Subsystem:="CUS", Name:="UpdateJobTitleOnAddressesIssue", Caption:="Update Job Title", Message:="When customer changes the Job Title, do you want to update all work addresses with the new title?")> _
<ValidationIssueOption(StandardResponseEnum.Yes, "Yes")> _
<ValidationIssueOption(StandardResponseEnum.No, "No")> _
<Serializable()> _
Public Class UpdateJobTitleOnAddressesIssue
    Inherits CustomerYesNoIssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        ' CType to the concrete BusinessObject throws InvalidCastException when the object passed
        ' in cannot be converted.
        MyBase.New(CType(BusinessObject, BusinessObject))
        ' A Nothing or empty strMessage keeps whatever message the base class set.
        If Not String.IsNullOrEmpty(strMessage) Then Message = strMessage
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdateJobTitleOnAddressesIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        ' BusinessObject must not be Nothing, because both branches read it. The key is only the
        ' Guid and the full type name, so the message plays no part in removal.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New UpdateJobTitleOnAddressesIssue(BusinessObject, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(UpdateJobTitleOnAddressesIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
