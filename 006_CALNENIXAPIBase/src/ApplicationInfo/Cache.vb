' Defines validation issue types that business objects record in their ValidationIssues
' collection. Each class pairs a constructor that sets severity, caption and message with a shared
' GetKey and a shared Assert. GetKey builds a string from the object's Guid, the issue type's full
' name and a field name. Assert adds a new issue when its condition is true and removes by that
' key when it is false, so callers run Assert each time they evaluate the condition and a
' condition that stops holding clears its issue again. GenericWarningIssue carries INFORMATION
' severity and is keyed per field; the other four classes carry ERROR severity and are keyed per
' object.
Imports System.Web.Caching

Namespace ApplicationInfo
    ''' <summary>
    ''' Defines a warning that does not result in an invalid state
    ''' </summary>
    ''' <remarks>
    ''' Do not use these objects to control the flow of your code (such as an If statement).
    ''' Instead, use them to provide the user with information that does not result in an invalid state
    ''' </remarks>
    <Serializable()>
    Public Class GenericWarningIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase
        Public Sub New(ByRef BusinessObject As Core.IBusinessObject, strFieldName As String, strMessage As String)
            ' Severity is fixed at INFORMATION, so this issue only informs; the field name and
            ' message come from the caller.
            MyBase.New(BusinessObject, strFieldName, Core.Validation.IssueSeverityEnum.INFORMATION, Nothing, False, strMessage)
        End Sub

        Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject, strFieldName As String) As String
            ' The key has the form "<Guid>:<full type name>:<field>", so a warning on field
            ' "Email" has a different key from one on "Phone" for the same object.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(GenericWarningIssue).FullName, strFieldName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject, strFieldName As String, strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New GenericWarningIssue(BusinessObject, strFieldName, strMessage))
            Else
                ' Removal uses the per-field key, so only this object's warning for strFieldName
                ' is targeted; warnings on other fields stay.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, strFieldName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Defines an issue that occurs when Customer is already present in Orders
    ''' </summary>
    <Serializable()>
    Public Class OrderExistsIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, MessageType As String)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.ERROR
            ResponseRequired = False
            Caption = "Order exists Issue"
            ' MessageType only fills the message text, for example "Customer" gives "...reference
            ' to this Customer exists in orders."
            Message = $"Can not be modified/deleted, reference to this {MessageType} exists in orders."
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' No field part follows the trailing colon, so each object has a single key for this
            ' issue whatever MessageType was used.
            Return $"{BusinessObject.Guid}:{GetType(OrderExistsIssue).FullName}:"
        End Function

        Public Shared Sub Assert(expression As Boolean, BusinessObject As Core.IBusinessObject, MessageType As String)
            If expression Then
                BusinessObject.ValidationIssues.Add(New OrderExistsIssue(BusinessObject, MessageType))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when an object lacks its P360 or SFDC separator delimiter; it is keyed per
    ''' object like the other error issues here.
    ''' </summary>
    <Serializable()>
    Public Class SalesForceDelimeterSeparatorMissingIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.ERROR
            ResponseRequired = False
            Caption = "Separator Delimeter Missing"
            Message = "P360 or SFDC separator delimeter's cannot be null."
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(SalesForceDelimeterSeparatorMissingIssue).FullName}:"
        End Function

        Public Shared Sub Assert(expression As Boolean, BusinessObject As Core.IBusinessObject)
            If expression Then
                BusinessObject.ValidationIssues.Add(New SalesForceDelimeterSeparatorMissingIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when the P360/SFDC mapping codes of an object are missing; Assert adds or
    ''' clears it in the same way.
    ''' </summary>
    <Serializable()>
    Public Class SalesForceCodeDescrMissingIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.ERROR
            ResponseRequired = False
            Caption = "P360/SFDC Codes Missing"
            Message = "P360/SFDC mapping codes cannot be null."
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(SalesForceCodeDescrMissingIssue).FullName}:"
        End Function

        Public Shared Sub Assert(expression As Boolean, BusinessObject As Core.IBusinessObject)
            If expression Then
                BusinessObject.ValidationIssues.Add(New SalesForceCodeDescrMissingIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when a required consent is not granted; the consent type only shapes the
    ''' message.
    ''' </summary>
    <Serializable()>
    Public Class GDPRConsentOptInOptOutInvalidIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject, ConsentType As String)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.ERROR
            ResponseRequired = False
            Caption = "Missing Consent Issue"
            Message = $"Granting consent for the capture of your ""{ConsentType}"" info is required to proceed."
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' ConsentType is not part of the key, so a false Assert clears this issue for the
            ' object whatever consent type raised it.
            Return $"{BusinessObject.Guid}:{GetType(GDPRConsentOptInOptOutInvalidIssue).FullName}:"
        End Function

        Public Shared Sub Assert(expression As Boolean, BusinessObject As Core.IBusinessObject, ConsentType As String)
            If expression Then
                BusinessObject.ValidationIssues.Add(New GDPRConsentOptInOptOutInvalidIssue(BusinessObject, ConsentType))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
