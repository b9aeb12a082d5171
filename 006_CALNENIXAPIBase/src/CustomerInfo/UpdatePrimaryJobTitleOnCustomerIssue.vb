' A yes/no issue declared through attributes that give subsystem "CUS", a name, a caption, a
' default message and its two options, listed No before Yes. Assert adds it to, or removes it
' from, a business object, and the constructor can replace the message.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Namespace CustomerInfo
<ValidationIssueAttribute(Subsystem:="CUS", Name:="UpdatePrimaryJobTitleOnCustomerIssue", Caption:="Update Job Title", Message:="When customer changes the Primary Job Title, do you want to update all work addresses with the new title?")> _
<ValidationIssueOption(StandardResponseEnum.No, "No")> _
<ValidationIssueOption(StandardResponseEnum.Yes, "Yes")> _
<Serializable()> _
Public Class UpdatePrimaryJobTitleOnCustomerIssue
    Inherits CustomerYesNoIssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        ' CType to the concrete BusinessObject throws InvalidCastException when the object passed
        ' in cannot be converted.
        MyBase.New(CType(BusinessObject, BusinessObject))
        ' A Nothing or empty strMessage leaves the base class's message in place.
        If Not String.IsNullOrEmpty(strMessage) Then Message = strMessage
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdatePrimaryJobTitleOnCustomerIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        ' Both branches read BusinessObject, so it must not be Nothing. Removal uses only the Guid
        ' and the full type name, whatever message was shown.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New UpdatePrimaryJobTitleOnCustomerIssue(BusinessObject, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(UpdatePrimaryJobTitleOnCustomerIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
