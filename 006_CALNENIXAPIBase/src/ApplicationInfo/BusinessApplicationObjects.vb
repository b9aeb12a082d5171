' Defines the validation issues that a business object's rules raise and clear in that object's
' ValidationIssues collection. Most classes share one pattern. The constructor passes the object,
' a severity and a message text to IssueBase or YesNoIssue. A shared GetKey builds a key from the
' object's Guid and the issue's namespace-qualified type name. A shared Assert adds a new issue
' when its Expression is True, and otherwise asks the collection to remove the entry stored under
' that key. Calling Assert with the current result of a check on each validation pass keeps the
' collection in line with that result. The YesNoIssue subclasses offer the user response choices,
' and StoredProcedureExecutionError has no Assert and is keyed by its caller.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.API.Core.Fields
Imports CALNENIX.API.Core.Validation

Namespace ApplicationInfo

    ''' <summary>
    ''' Error-severity issue. Unlike most classes here, it calls a base overload with "APP" and 30
    ''' after the flag instead of giving a message text.
    ''' </summary>
    <Serializable()> Public Class AppTypeShouldHaveAValidPrimaryCode
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            ' String.Empty is the second base argument. GetKey matches this by ending its key with
            ' a bare colon.
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "APP", 30)
        End Sub

        ''' <summary>
        ''' The key is the Guid, a colon, the full type name and a closing colon, with nothing after
        ''' it. For an object whose Guid is g, the result is
        ''' g:&lt;namespace&gt;.AppTypeShouldHaveAValidPrimaryCode:, the same on every call for that
        ''' object.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AppTypeShouldHaveAValidPrimaryCode).FullName)
        End Function

        ''' <summary>
        ''' Expression is the condition that makes the issue apply. True records a new issue, and
        ''' False removes whatever sits under GetKey. Passing the check's current result each time
        ''' both raises and clears the issue.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            ' BusinessObject is read without a Nothing check, so a Nothing object throws
            ' NullReferenceException here. The later classes that guard against Nothing skip that
            ' case instead.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AppTypeShouldHaveAValidPrimaryCode(BusinessObject))
            Else
                ' The removal uses the same key GetKey builds, so it targets only this issue type
                ' for this object and leaves other issue types on the object alone.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Warning whose text names the field. For example, pstrFieldName "Description" gives "Cannot
    ''' Change Description for System Codes".
    ''' </summary>
    <Serializable()> Public Class CannotChangeFieldForSystemCodes
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject, pstrFieldName As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "Cannot Change " & pstrFieldName & " for System Codes")
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            ' The interpolated string gives the same Guid:TypeName: form as the String.Format keys
            ' elsewhere in the file.
            Return $"{BusinessObject.Guid}:{GetType(CannotChangeFieldForSystemCodes).FullName}:"
        End Function

        ''' <summary>
        ''' The field name only shapes the message. The key does not include it, so one key covers
        ''' every field. A False call with any field name removes under that single key, whichever
        ''' field raised the issue.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, pstrFieldName As String, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotChangeFieldForSystemCodes(BusinessObject, pstrFieldName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error with a fixed message, raised for a code that has no valid types behind it.
    ''' </summary>
    <Serializable()> Public Class ApplicationTypeDoesNotExistForCodeDefined
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Valid TYPES Not Defined for the Code")
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            ' No extra segment follows the type name, so the object can hold at most one key of
            ' this kind.
            Return $"{BusinessObject.Guid}:{GetType(ApplicationTypeDoesNotExistForCodeDefined).FullName}:"
        End Function

        ''' <summary>
        ''' Same add-or-remove contract as the classes above: True adds, False clears by key.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ApplicationTypeDoesNotExistForCodeDefined(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error with a fixed message, raised for a sub code whose parent code does not exist.
    ''' </summary>
    <Serializable()> Public Class ApplicationCodeDoesNotExistForSubCodeDefined
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Valid Code does not exist for Sub Code defined.")
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(ApplicationCodeDoesNotExistForSubCodeDefined).FullName}:"
        End Function

        ''' <summary>
        ''' The caller gives the condition. This class only records or clears the outcome.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ApplicationCodeDoesNotExistForSubCodeDefined(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Uses the same "APP", 30 base overload as AppTypeShouldHaveAValidPrimaryCode rather than a
    ''' message text.
    ''' </summary>
    <Serializable()> Public Class AppCodeShouldHaveAValidPrimarySubCode
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "APP", 30)
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            ' The key differs from AppTypeShouldHaveAValidPrimaryCode only by type name, so both
            ' issues can be on one object at once.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AppCodeShouldHaveAValidPrimarySubCode).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AppCodeShouldHaveAValidPrimarySubCode(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error with a fixed message, raised when codes are set up under an application type that does
    ''' not allow them.
    ''' </summary>
    <Serializable()> Public Class CannotDefineCodesForThisApplicationType
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Cannot Define Codes For This Application Type")
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDefineCodesForThisApplicationType).FullName)
        End Function

        ''' <summary>
        ''' As elsewhere, a False Expression clears any earlier entry of this type for the object.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDefineCodesForThisApplicationType(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Passes Nothing as the business object and the caller's Key as the second base argument, so
    ''' the issue belongs to no object. With no GetKey or Assert here, callers build and add it
    ''' themselves and choose the key.
    ''' </summary>
    <Serializable()> Public Class StoredProcedureExecutionError
        Inherits IssueBase
        Implements IIssue

        ''' <summary>
        ''' ErrorMessage is the whole message text. Nothing is added to it here.
        ''' </summary>
        Sub New(Key As String, ErrorMessage As String)
            MyBase.New(Nothing, Key, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

    End Class


    ''' <summary>
    ''' Error with a fixed message for a file that is invalid or missing. It passes "" rather than
    ''' String.Empty, which is the same value.
    ''' </summary>
    <Serializable()> Public Class InvalidFileSpecified
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The file specified is either invalid or does not exist.")
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFileSpecified).FullName)
        End Function

        ''' <summary>
        ''' Expression should be True when the file check fails. False removes the entry for this
        ''' object.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFileSpecified(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Reported at Information severity with the caller's text, not as an Error.
    ''' </summary>
    <Serializable()> Public Class ErrorUploadingDocumentIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Information, Nothing, False, ErrorMessage)
        End Sub

        ''' <summary>
        ''' The message is not part of the key. Two failures with different texts on one object
        ''' share one key.
        ''' </summary>
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUploadingDocumentIssue).FullName)
        End Function

        ''' <summary>
        ''' Parameter order differs from most Asserts here: the object comes first, then Expression,
        ''' then the message. Positional callers must follow this order.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ErrorUploadingDocumentIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class


    ''' <summary>
    ''' The constructor accepts any message, but Assert always passes the fixed staff-user text.
    ''' Only direct construction can give other wording.
    ''' </summary>
    <Serializable()> Public Class InvalidStaffUserIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStaffUserIssue).FullName)
        End Function

        ''' <summary>
        ''' Object-first parameter order, like ErrorUploadingDocumentIssue. Expression is True when
        ''' tracking is on and no staff user is set.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStaffUserIssue(BusinessObject, "If Create Contact Tracking  is Checked then Staff User cannot be blank."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as InvalidStaffUserIssue, keyed by its own type name so both can be raised
    ''' together.
    ''' </summary>
    <Serializable()> Public Class InvalidCallTopicIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCallTopicIssue).FullName)
        End Function

        ''' <summary>
        ''' Assert supplies the fixed call-topic text, and the constructor's message parameter is
        ''' filled only from here.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCallTopicIssue(BusinessObject, "If Create Contact Tracking is Checked then Call Topic cannot be blank."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised through Assert with a fixed text about follow-up days when contact tracking is
    ''' checked.
    ''' </summary>
    <Serializable()> Public Class InvalidFollowupDaysIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFollowupDaysIssue).FullName)
        End Function

        ''' <summary>
        ''' Object-first order again. Expression is True when follow-up days fail the caller's
        ''' check.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFollowupDaysIssue(BusinessObject, "If Create Contact Tracking is Checked then Followup Days must be greator than zero."))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Partial Public Class UploadFileIssue
        Inherits YesNoIssue
        Implements IIssue

        ''' <summary>
        ''' The caller's message, answered Yes to go on uploading or No to stop.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            ' Only the object and an empty string go to YesNoIssue, so the response choices are
            ' the ones YesNoIssue supplies. This class does not change them.
            MyBase.New(BusinessObject, String.Empty)
            ' The message is set after the base constructor runs, so it overrides any message the
            ' base may set.
            Me.Message = Message
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' The message is left out of the key, so a later Assert with new text adds under the
            ' same key as the earlier one.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UploadFileIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression comes first here, then the object, then the message shown with the Yes and No
        ''' choices.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UploadFileIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Warning with a fixed message. The text asks for a different file name because the name is
    ''' already linked to another Standard Letter.
    ''' </summary>
    <Serializable()>
    Public Class UploadFileOverwriteIssue
        Inherits IssueBase
        Implements IIssue

        ''' <summary>
        ''' Getting object for  Upload FileOverwrite(Different file name with same content).
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "This file name is already associated with another Standard Letter. Please provide a different file name.")
        End Sub

        ''' <summary>
        ''' Getting key for object.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UploadFileOverwriteIssue).FullName)
        End Function

        ''' <summary>
        ''' Adding key to validation issues.
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' True records the warning, and False clears it by key when the name no longer
            ' clashes.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UploadFileOverwriteIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error whose message carries the duplicated date. For example, strDate "03/15" gives
    ''' "Duplicate Exchange Rate Date: 03/15".
    ''' </summary>
    <Serializable()> Public Class XRateDateIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, strDate As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, $"Duplicate Exchange Rate Date: {strDate}")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' The date is not in the key, so duplicates on two dates in one object map to one key.
            ' A False call removes under it whichever date was reported.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(XRateDateIssue).FullName)
        End Function

        ''' <summary>
        ''' strDate is already a string, and the caller decides how the date is formatted in the
        ''' message.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strDate As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New XRateDateIssue(BusinessObject, strDate))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Warning with a fixed message, raised when a delete targets a parent table.
    ''' </summary>
    <Serializable()> Public Class ParentCannotBeDeletedIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, "Parent table can not be deleted.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ParentCannotBeDeletedIssue).FullName)
        End Function

        ''' <summary>
        ''' Same add-or-remove contract. Expression is True when the delete must be refused.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ParentCannotBeDeletedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Warning naming the table. For example, TableName "Orders" gives "Orders is already added."
    ''' </summary>
    <Serializable()>
    Public Class DuplicateTableAdded
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, TableName As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, Nothing, False, TableName & " is already added.")
        End Sub

        ''' <summary>
        ''' Only one key per object, so a second duplicate table on the same object shares the key
        ''' with the first.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateTableAdded).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, TableName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateTableAdded(BusinessObject, TableName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Partial Public Class OptInInterestAreaCodeIssue
        Inherits YesNoIssue
        Implements IIssue

        ''' <summary>
        ''' Asked when an opt-in interest area code that customers have opted into is made inactive.
        ''' ReactivateContinue goes on and expires those opt-ins as of today.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            ' Only the object and an empty string reach YesNoIssue. The message and response list
            ' are then replaced here.
            MyBase.New(BusinessObject, String.Empty)
            Message = "Customer opt-in records exist for this interest area code. Continue and expire them as of today?"
            ' Clearing first drops any responses YesNoIssue added, so the user is offered exactly
            ' the two added below.
            Responses.Clear()
            ' Continue maps to ReactivateContinue, which the summary ties to expiring the opt-ins.
            ' It is added before Cancel, so it comes first in the list.
            Responses.Add(New IssueResponse(StandardResponseEnum.ReactivateContinue, Nothing, "Continue"))
            Responses.Add(New IssueResponse(StandardResponseEnum.Cancel, Nothing, "Cancel"))
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OptInInterestAreaCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression should be True when opt-ins exist for the code being made inactive. False
        ''' clears the question by key.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OptInInterestAreaCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Warning raised when a code cannot be deleted because other records depend on it. The message
    ''' depends on the code type.
    ''' </summary>
    <Serializable()> Public Class CannotDeleteAppCodeIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Type As String)
            ' Uses the two-argument base constructor with Type as its second argument. Severity,
            ' ResponseRequired, Caption and Message are set afterwards, not passed in.
            MyBase.New(BusinessObject, Type)
            Me.Severity = IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid Preferred Communication Id Issue"
            ' StringsEqual picks the message by Type. For example, "COMMUNICATION_PURPOSE" gives
            ' the notification text. A Type matching none of the three leaves Message unset here.
            If StringsEqual(Type, "OPT_IN_INTEREST_AREA") Then
                Me.Message = "Can not delete code, Customer Opt In or Marketing List Master details for code exist."
            ElseIf StringsEqual(Type, "COMMUNICATION_PURPOSE") Then
                Me.Message = "Can not delete code, Notificationservice Notification or Marketing List Master details for code exist."
            ElseIf StringsEqual(Type, "PRODUCT_OPTIONS") Then
                Me.Message = "Can not delete this code, Product Options exist for the code."
            End If
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject, Type As String) As String
            ' Unlike most keys, this one ends with Type, for example
            ' g:<namespace>.CannotDeleteAppCodeIssue:PRODUCT_OPTIONS. Issues for different types
            ' can sit on one object and are removed separately.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CannotDeleteAppCodeIssue).FullName, Type)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Type As String)
            ' A Nothing object makes Assert do nothing instead of throwing.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CannotDeleteAppCodeIssue(BusinessObject, Type))
                Else
                    ' Removal passes the same Type, so only the entry for that code type is
                    ' cleared.
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, Type))
                End If
            End If
        End Sub

    End Class

    <Serializable()>
    Partial Public Class CheckSystemFlag
        Inherits YesNoIssue
        Implements IIssue

        ''' <summary>
        ''' Tells that a system code can't be deleted; Continue acknowledges it.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            ' Only the object and an empty string go to YesNoIssue. The message and responses are
            ' replaced below.
            MyBase.New(BusinessObject, String.Empty)
            Message = "This is a system code and cannot be deleted."
            ' After clearing, only one response is added, Continue shown as OK, so the user can
            ' only acknowledge. There is no choice.
            Responses.Clear()
            Responses.Add(New IssueResponse(StandardResponseEnum.Continue, Nothing, "OK"))
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CheckSystemFlag).FullName)
        End Function

        ''' <summary>
        ''' True when a delete targets a system code. False removes the notice by key.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CheckSystemFlag(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error whose whole text comes from the caller. GetKey ignores that text.
    ''' </summary>
    <Serializable()> Public Class CannotDeleteStandardLetterIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, strMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteStandardLetterIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression first, then the object, then the message. A False call clears by key whatever
        ''' message was stored.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteStandardLetterIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Public Class InvalidAccountNumberIssue
        Inherits IssueBase
        Implements IIssue

        ''' <summary>
        ''' Initializes a new instance of the InvalidAccountNumberIssue class.
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Sub New(BusinessObject As IBusinessObject)
            ' Calls the one-argument base constructor, then sets severity, response flag, caption
            ' and message as properties.
            MyBase.New(BusinessObject)
            Me.Severity = Validation.IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid account number issue"
            Me.Message = "Please enter full account number."
        End Sub

        ''' <summary>
        ''' Returns the validation key for the specific object
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAccountNumberIssue).FullName)
        End Function

        ''' <summary>
        ''' Processes the validation request
        ''' </summary>
        ''' <param name="Expression"></param>
        ''' <param name="BusinessObject"></param>
        ''' <remarks></remarks>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            ' Takes the concrete BusinessObject class rather than IBusinessObject and is not
            ' marked Overloads. Callers holding only the interface must have a BusinessObject
            ' instance to call it.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAccountNumberIssue(BusinessObject))
            Else
                Dim key As String = GetKey(BusinessObject)
                ' Contains is checked first, so Remove runs only when the key is present. The
                ' other Asserts call Remove directly.
                If BusinessObject.ValidationIssues.Contains(key) Then BusinessObject.ValidationIssues.Remove(key)
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Error tied to one property. PropertyName is both the second base argument and the last key
    ''' segment.
    ''' </summary>
    <Serializable()>
    Public Class InvalidPropertyValueIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(ByRef BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject, PropertyName As String) As String
            ' For a property "Amount" on an object with Guid g, the key is
            ' g:<namespace>.InvalidPropertyValueIssue:Amount. Each property has its own issue and
            ' can be cleared alone.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidPropertyValueIssue).FullName, PropertyName)
        End Function

        ''' <summary>
        ''' The message is the caller's and is not part of the key. Clearing needs only the object
        ''' and the property name.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPropertyValueIssue(BusinessObject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Information-severity counterpart of ErrorUploadingDocumentIssue for downloads, with the
    ''' caller's text.
    ''' </summary>
    <Serializable()> Public Class ErrorDownloadingDocumentIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Information, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorDownloadingDocumentIssue).FullName)
        End Function

        ''' <summary>
        ''' Object-first parameter order, like the upload issue. The message does not affect the
        ''' key.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ErrorDownloadingDocumentIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Information-severity notice with the caller's text, raised when a system resource is to be
    ''' deleted.
    ''' </summary>
    <Serializable()>
    Public Class CannotDeleteSystemResourceIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Information, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteSystemResourceIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            ' Skips all work for a Nothing object, unlike the unguarded Asserts earlier in the
            ' file.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CannotDeleteSystemResourceIssue(BusinessObject, Message))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error with a fixed message for a question already used in a product setup.
    ''' </summary>
    <Serializable()>
    Public Class CanNotDeleteQuestionIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Question has been used for a product setup and therefore cannot be deleted.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteQuestionIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' Nothing objects are ignored. Otherwise True adds the error and False clears it by
            ' key.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CanNotDeleteQuestionIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error carrying the caller's text about matching fields that are missing.
    ''' </summary>
    <Serializable()>
    Public Class SalesforceMatchingFieldsMissingIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesforceMatchingFieldsMissingIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            ' Guarded like the classes above: no action for a Nothing object.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New SalesforceMatchingFieldsMissingIssue(BusinessObject, Message))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error carrying the caller's text about a lookup mapping problem. Its key is separate from
    ''' the matching-fields issue.
    ''' </summary>
    <Serializable()>
    Public Class SalesforceLookupMappingIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesforceLookupMappingIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            ' A Nothing object is skipped. The message is not in the key, so one entry per object.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New SalesforceLookupMappingIssue(BusinessObject, Message))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error carrying the caller's text about fields absent from the meta view table.
    ''' </summary>
    <Serializable()>
    Public Class SalesforceFieldsNotInMetaViewTableIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesforceFieldsNotInMetaViewTableIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            ' Same guarded add-or-remove as the two classes above, keyed by this type's name.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New SalesforceFieldsNotInMetaViewTableIssue(BusinessObject, Message))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Same shape as the class above, with its own type name in the key, so both can be raised on
    ''' one object.
    ''' </summary>
    <Serializable()>
    Public Class PersonifyFieldsNotInMetaViewTableIssue
        Inherits IssueBase
        Implements IIssue

        Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PersonifyFieldsNotInMetaViewTableIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            ' No action for a Nothing object. Otherwise True adds the issue with the caller's
            ' message and False removes it by key.
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New PersonifyFieldsNotInMetaViewTableIssue(BusinessObject, Message))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class

End Namespace
