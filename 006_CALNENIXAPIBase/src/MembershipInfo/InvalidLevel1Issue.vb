' Builds a warning-level validation issue, needing no user response, which says a level1 value is
' not a valid entry. GetKey gives the key tying it to its business object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common


Namespace MembershipInfo
    <Serializable()>
    Public Class InvalidLevel1Issue
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region "Constructor"
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Level1 As String)
            MyBase.New(BusinessObject)
            Me.Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid level 1 Issue"
            Me.Message = "The level1 " & Level1 & " is not a valid entry."
        End Sub
#End Region

#Region "Methods"

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' The key has the form "{Guid}:{type full name}:" with a trailing colon. The level1
            ' value is not part of it, so one key covers any invalid level1 on the object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidLevel1Issue).FullName)
        End Function

#End Region


    End Class
End Namespace
