' Defines validation issues that business objects keep in their ValidationIssues collection. Each
' class derives from Core.Validation.IssueBase and fixes a severity. Its message is either passed
' in by the caller or picked from an issue-type string. Most classes pair a constructor with a
' shared GetKey, which formats "<Guid>:<type full name>:<suffix>" from the object's Guid, and a
' shared Assert, which adds a new issue when its expression is true and otherwise removes whatever
' is stored under the GetKey string. Removal works only if the suffix the constructor hands to the
' base matches the one GetKey writes. Where that suffix is empty there is one key per object, so
' one false Assert clears that issue type whatever message it carried.
Imports CALNENIX.API.Core
Imports CALNENIX.Common


Namespace CertificationInfo
    ''' <summary>
    ''' Error issue carrying the caller's message. Unlike the other issues, Assert takes the
    ''' business object before the expression.
    ''' </summary>
    <Serializable()>
    Public Class ErrorWhileUploadingImageIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, ErrorMessage As String)
            ' The empty second argument matches the empty third part of GetKey's string, and
            ' ErrorMessage is passed through as the issue's text.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        ''' <summary>
        ''' Key is "&lt;Guid&gt;:&lt;type full name&gt;:", so an object holds at most one such
        ''' issue.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' Worked example: for an object whose Guid formats as G, the result is "G:", then the
            ' full type name ending in CertificationInfo.ErrorWhileUploadingImageIssue, then a
            ' closing ":" with nothing after it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorWhileUploadingImageIssue).FullName)
        End Function

        ''' <summary>
        ''' A true Expression records ErrorMessage. A false one clears any earlier issue of this
        ''' type on the object, whatever message it had, because GetKey ignores the message.
        ''' </summary>
        Public Shared Sub Assert(BusinessObject As Core.IBusinessObject, Expression As Boolean, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ErrorWhileUploadingImageIssue(BusinessObject, ErrorMessage))
            Else
                ' Removal goes through GetKey, so it depends on the Guid only and not on
                ' ErrorMessage.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Partial Public Class SuccessWhileUploadingImage
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Added with no parent object, so its key is the one GetKey gives.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, strMessage As String)
            ' Information severity with the fixed suffix "Collection", which is also the last
            ' segment of GetKey's string.
            MyBase.New(Nothing, "Collection", Core.Validation.IssueSeverityEnum.Information, Nothing, False, strMessage)
        End Sub

        ''' <summary>
        ''' This key holds no object Guid, so it is the same for every business object.
        ''' </summary>
        Public Shared Function GetKey() As String
            Return $"{String.Empty}:{GetType(SuccessWhileUploadingImage).FullName}:Collection"
        End Function

        ''' <summary>
        ''' Same true-adds, false-removes pattern. The issue is still added to and removed from this
        ''' object's own collection, even though the key does not depend on the object.
        ''' </summary>
        Public Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SuccessWhileUploadingImage(BusinessObject, strMessage))
            Else
                ' GetKey takes no arguments, so a false assert on any object looks up one and the
                ' same string, but only in that object's collection.
                BusinessObject.ValidationIssues.Remove(GetKey)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with no business object and a key chosen by the caller. There is no Assert, so
    ''' the caller adds and removes it.
    ''' </summary>
    <Serializable()>
    Public Class StoredProcedureExecutionError
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' The caller supplies the whole key suffix and no object is attached. Finding or removing
        ''' this issue later needs exactly that Key string.
        ''' </summary>
        Public Sub New(Key As String, ErrorMessage As String)
            ' Unlike every other class here, this call passes a seventh argument, an empty String
            ' array.
            MyBase.New(Nothing, Key, Core.Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage, New String() {})
        End Sub

    End Class

#Region "CALNENIX"

    ''' <summary>
    ''' Raised at Information severity, not Error.
    ''' </summary>
    <Serializable()>
    Public Class CertificationAlreadyExsitIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject)
            ' Takes no message parameter; the text is fixed here, so every instance reads the
            ' same.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Another certification with this certification id already exists.")
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' Worked example: Guid G gives "G:<full type name ending in
            ' CertificationAlreadyExsitIssue>:", with an empty final segment.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CertificationAlreadyExsitIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression comes first and the object second here. A false value removes the key
        ''' unconditionally, without a Contains check.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CertificationAlreadyExsitIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Raised at Information severity, not Error.
    ''' </summary>
    <Serializable()>
    Public Class CannotDeleteCertificationIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject)
            ' Fixed text with no message parameter; like CertificationAlreadyExsitIssue, one key
            ' per object.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Customer already Registered. Cannot delete.")
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteCertificationIssue).FullName)
        End Function

        ''' <summary>
        ''' A true Expression records the fixed message. A false one removes the issue by its
        ''' Guid-based key, so calling it repeatedly with false is the way to clear it.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteCertificationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

#End Region

#Region "CDP"

    ''' <summary>
    ''' Used to flag product have no product setup information.
    ''' </summary>
    <Serializable()>
    Public Class InvalidProductIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' The message is chosen by IssueType; an unrecognised IssueType sets no message here.
        ''' </summary>
        Public Sub New(BusinessObject As Core.IBusinessObject, IssueType As String)
            ' Uses the one-argument base constructor, then sets severity, the response flag and
            ' the caption as properties rather than as constructor arguments.
            MyBase.New(BusinessObject)

            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Product Issue"

            ' Example: IssueType "DoesOrderExistsForProduct" yields "No order exist for product."
            ' Any other string falls through End Select without assigning Message.
            Select Case IssueType
                Case "InValidProduct"
                    Message = "Setup incomplete for certification product."
                Case "DoesOrderExistsForProduct"
                    Message = "No order exist for product."
            End Select
            Message = Message
        End Sub

        ''' <summary>
        ''' The key holds no IssueType, so both product problems share one slot per object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' Same shape as the other single-slot keys: "G:<type full name>:" for Guid G, with no
            ' IssueType in it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIssue).FullName)
        End Function

        ''' <summary>
        ''' Takes a concrete BusinessObject, not the interface. The key is removed only when
        ''' present.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.BusinessObject, DateIssueType As String)
            If Expression Then
                ' The DateIssueType argument is handed to the constructor as IssueType, so it
                ' selects the message only and plays no part in the key.
                BusinessObject.ValidationIssues.Add(New InvalidProductIssue(BusinessObject, DateIssueType))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Contains guards Remove, so a false assert on an object that never held this
                ' issue only looks up the key and changes nothing.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error issue for order details, built like InvalidProductIssue: one-argument base
    ''' constructor, properties set afterwards, and a key with no issue type in it.
    ''' </summary>
    <Serializable()>
    Public Class InvalidOrderDetailIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' "InValidOrderDetail" is the only IssueType given a message here.
        ''' </summary>
        Public Sub New(BusinessObject As Core.IBusinessObject, IssueType As String)
            ' Severity, response flag and caption are set after the base constructor runs, so they
            ' override whatever it assigned.
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Order Detail Issue"

            Select Case IssueType
                Case "InValidOrderDetail"
                    Message = "Order Details are not valid."
            End Select
            Message = Message
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            ' Worked example: Guid G gives "G:<full type name ending in
            ' InvalidOrderDetailIssue>:".
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderDetailIssue).FullName)
        End Function

        ''' <summary>
        ''' The key is removed only when present, and the single slot holds whichever issue type was
        ''' added.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.BusinessObject, DateIssueType As String)
            If Expression Then
                ' DateIssueType only picks the message text through the constructor's Select Case.
                BusinessObject.ValidationIssues.Add(New InvalidOrderDetailIssue(BusinessObject, DateIssueType))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Checked before removal, as in InvalidProductIssue.Assert.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error issue whose AddtionalKey is also passed to the base constructor. Each distinct
    ''' AddtionalKey gives a separate key, so one object can hold several certification issues at
    ''' once.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCertificationIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String, AddtionalKey As String)
            ' AddtionalKey goes where most classes pass "" and becomes the key suffix. Message is
            ' only the displayed text.
            MyBase.New(BusinessObject, AddtionalKey, Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' Key shape: "&lt;Guid&gt;:&lt;type full name&gt;:&lt;AddtionalKey&gt;". Assert must be
        ''' given the same AddtionalKey to clear the issue it raised.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject, AddtionalKey As String) As String
            ' Worked example: AddtionalKey "Code" on an object with Guid G gives "G:<type full
            ' name>:Code". A false assert with "Name" would leave the "Code" issue in place.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCertificationIssue).FullName, AddtionalKey)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String, AddtionalKey As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCertificationIssue(BusinessObject, Message, AddtionalKey))
            Else
                ' Only the issue under this exact AddtionalKey is removed; issues raised with
                ' other suffixes stay.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, AddtionalKey))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue for recertification programs, carrying the caller's message. Its empty suffix
    ''' gives one key per object.
    ''' </summary>
    <Serializable()>
    Public Class InvalidRecertificationProgramIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRecertificationProgramIssue).FullName)
        End Function

        ''' <summary>
        ''' A false Expression clears the issue whatever Message raised it, since the key holds only
        ''' the Guid and type name.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRecertificationProgramIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Raised by the requirement detail's field setters. One slot per object, so the latest message
    ''' replaces or clears any earlier one.
    ''' </summary>
    <Serializable()>
    Public Class InvalidRequirementDetailIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRequirementDetailIssue).FullName)
        End Function

        ''' <summary>
        ''' Each call either stores the new message or removes the slot, so the outcome reflects the
        ''' last check that ran.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRequirementDetailIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue for activities with the caller's message. Its empty-suffix key gives one slot
    ''' per object.
    ''' </summary>
    <Serializable()>
    Public Class InvalidActivityIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidActivityIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue with Message; false removes it by the Guid-based key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidActivityIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue for committee members with the caller's message and a single key per object.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCommitteeMemberIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCommitteeMemberIssue).FullName)
        End Function

        ''' <summary>
        ''' A false Expression clears the issue regardless of the earlier message.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCommitteeMemberIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The only issue here raised at Warning severity.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCustomerRequirementIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            ' Warning is passed where the neighbouring classes pass Error; the other arguments
            ' follow the same pattern.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerRequirementIssue).FullName)
        End Function

        ''' <summary>
        ''' Same add-or-remove pattern as the Error issues above; only the severity differs.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCustomerRequirementIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue for customer requirement details, distinct in key and severity from
    ''' InvalidCustomerRequirementIssue.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCustomerRequirementDetailIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerRequirementDetailIssue).FullName)
        End Function

        ''' <summary>
        ''' A false Expression removes the slot for this type only; a Warning
        ''' InvalidCustomerRequirementIssue on the same object is unaffected.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCustomerRequirementDetailIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

#End Region

#Region "Common"

    ''' <summary>
    ''' Six IssueType values select the message; an unrecognised one sets none.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCustomerIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As Core.IBusinessObject, IssueType As String)
            ' Same construction as InvalidProductIssue: the base gets only the object, then Error
            ' severity, the response flag and the caption are set.
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Not valid Customer Issue"
            ' Example: "CommitteeRecordType" picks the message requiring record type "T", and
            ' "ActiveCustomer" picks the inactive-member message.
            Select Case IssueType
                Case "InvalidCustomer"
                    Message = "Selected Customer is not valid customer."
                Case "InvalidCommittee"
                    Message = "Selected Committee is not valid Committee."
                Case "CustomerRecordType"
                    Message = "Customer record type must be same with certification customer type."
                Case "ActiveCustomer"
                    Message = "Customer is not active member."
                Case "CommitteeRecordType"
                    Message = "Committee record type must be ""T""."
                Case "ActiveCommittee"
                    Message = "Committee is not active Committee."
            End Select
            Message = Message
        End Sub

        ''' <summary>
        ''' The key holds no IssueType, so customer and committee problems share one slot per
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName)
        End Function

        ''' <summary>
        ''' The key is removed only when present.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.BusinessObject, DateIssueType As String)
            If Expression Then
                ' DateIssueType is passed as IssueType and only chooses among the six messages.
                BusinessObject.ValidationIssues.Add(New InvalidCustomerIssue(BusinessObject, DateIssueType))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Guarded removal, so asserting false on a clean object does nothing.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

#End Region

#Region "Dates"

    ''' <summary>
    ''' Date-rule issue whose key includes DateIssueType, so each rule is tracked and cleared on its
    ''' own.
    ''' </summary>
    <Serializable()>
    Public Class InvalidDateIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' DateIssueType does two jobs: it picks the message below and becomes the key suffix, so
        ''' GetKey must be given the same string.
        ''' </summary>
        Public Sub New(BusinessObject As Core.IBusinessObject, DateIssueType As String)
            ' DateIssueType is also passed to the base constructor.
            MyBase.New(BusinessObject, DateIssueType)
            ' Set after the base constructor, as in the other issue-type classes.
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Date Issue"
            ' Paired rules such as "EffectiveDate" and "EnrollmentExpirationDate" describe one
            ' conflict from either side. Each has its own key, so each must be cleared separately.
            Select Case DateIssueType
                Case "EffectiveDate"
                    Message = "Effective begin date cannot be greater than expiration date."
                Case "EnrollmentExpirationDate"
                    Message = "Expiration date cannot be less than the effective begin Date."
                Case "WebStartDate"
                    Message = "Web start date cannot be greater than web end date."
                Case "WebEndDate"
                    Message = "Web end date cannot be less than the web start date."
                Case "ValidFromDate"
                    Message = "Valid from date cannot be greater than valid to date."
                Case "ValidToDate"
                    Message = "Valid to date cannot be less than the valid from date."
                ' Hyphenated types name first the date the message is about and second the date it
                ' is compared with. For example, "Completion-ProcessGrace" says completion cannot
                ' exceed process grace.
                Case "Registration-Application"
                    Message = "Registration date must be greater than or equal to application date."
                Case "Application-Registration"
                    Message = " Application date can not be greater than registration date."
                Case "Registration-ProcessExpiration"
                    Message = "Registration date cannot be greater than process expiration date."
                Case "Completion-Registration"
                    Message = "Completion date must be greater than or equal to registration date."
                Case "Completion-ProcessGrace"
                    Message = "Completion date cannot be greater than process grace date."
                Case "Completion-ProcessExpiration"
                    Message = "Completion date cannot be greater than process expiration date."
                Case "Expiration-Registration"
                    Message = "Certification expiration date must be greater than registration date."
                ' "ProcessExpiration-ProcessGrace" and "ProcessGrace-ProcessExpiration" form one
                ' such pair, each stored and cleared under its own key.
                Case "ProcessExpiration-ProcessGrace"
                    Message = "Process expiration date can not be greater than process grace date."
                Case "ProcessGrace-ProcessExpiration"
                    Message = "Process grace date must be greater than  or equal to process expiration date."
            End Select

            Message = Message
        End Sub

        Public Shared Function GetKey(BusinessObject As Core.IBusinessObject, DateIssueType As String) As String
            ' Worked example: Guid G and "WebEndDate" give "G:<full type name ending in
            ' InvalidDateIssue>:WebEndDate".
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidDateIssue).FullName, DateIssueType)
        End Function

        ''' <summary>
        ''' Adds only when the key is absent, so repeated true asserts do not add a second issue;
        ''' removes only when present.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.BusinessObject, DateIssueType As String)
            ' The key is built once and used by both branches, so the add check and the removal
            ' look at the same string.
            Dim Key As String = GetKey(BusinessObject, DateIssueType)

            If Expression Then
                ' Example: asserting "WebStartDate" true twice leaves one issue. A later false
                ' assert with "WebStartDate" removes it, while a "WebEndDate" issue on the same
                ' object stays.
                If Not BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, DateIssueType))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub

    End Class

#End Region

End Namespace
