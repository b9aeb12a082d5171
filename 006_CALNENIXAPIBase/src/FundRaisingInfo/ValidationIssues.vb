' Defines the validation issues raised against fund-raising business objects, each standing for
' one broken rule such as a missing location, a bad quantity, dates out of order or a duplicate
' entry. Every class pairs a constructor, which hands its message to the base class, with two
' shared helpers. GetKey builds a lookup string from the owning object's Guid and the class's full
' type name. Assert adds a new issue to the object's ValidationIssues when its condition is True
' and removes the entry under that key when it is False, so calling it again after the checked
' value changes both raises and clears the issue. Most classes derive from IssueBase at Error
' severity; one uses Warning, and three derive from YesNoIssue and set Message after the base
' constructor has run.
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Error-level issue whose text comes from the caller. Serializable lets the runtime serializers
''' persist or transfer instances; the same attribute sits on every issue type below.
''' </summary>
<Serializable()>
Public Class DefaultLocationNotDefinedIssue
    Inherits IssueBase


    ''' <summary>
    ''' Apart from the object and the message, the base constructor gets an empty string, Nothing
    ''' and False. Every IssueBase subclass in this namespace passes these three unchanged, so only
    ''' severity and message differ between them.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject, strMessage As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
    End Sub

    ''' <summary>
    ''' The key is the object's Guid, a colon, this class's full type name and a trailing colon, so
    ''' for a Guid G it reads "G:&lt;full type name&gt;:". The message is not part of the key, so
    ''' two issues of this class on the same object share one key.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DefaultLocationNotDefinedIssue).FullName)
    End Function

    ''' <summary>
    ''' Expression is the breach test. True adds a fresh issue carrying strMessage, and False
    ''' removes whatever entry sits under GetKey. Neither branch checks for Nothing, so
    ''' BusinessObject must be non-null; both branches read a member of it first.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DefaultLocationNotDefinedIssue(BusinessObject, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Fixed-text Error issue. Because the message is built in, Assert takes no message parameter.
''' </summary>
<Serializable()>
Public Class InvalidProcurementDetailIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Either Storage Location or Procurement Item is not entered.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProcurementDetailIssue).FullName)
    End Function

    ''' <summary>
    ''' The False branch relies on GetKey producing the same string the issue was stored under.
    ''' Renaming or moving the class changes its full type name and therefore the key, so only
    ''' issues created after such a change would match.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidProcurementDetailIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' The caller supplies the text. The key ignores it, so a later False Assert clears the issue no
''' matter which message raised it.
''' </summary>
<Serializable()>
Public Class QuantityInsufficientIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, strMessage As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuantityInsufficientIssue).FullName)
    End Function

    ''' <summary>
    ''' Each True call constructs a new instance rather than reusing one. This code does not show
    ''' what ValidationIssues.Add does with an entry already present under the same key.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New QuantityInsufficientIssue(BusinessObject, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Fixed message about a non-positive quantity. It is a separate type from
''' QuantityCanNotBeZeroIssue and AvailableQuantityRequiredIssue, so each has its own key.
''' </summary>
<Serializable()>
Public Class QuantityRequiredIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Quantity must be greater than 0")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuantityRequiredIssue).FullName)
    End Function

    ''' <summary>
    ''' Worked case: if a caller passes "quantity &lt;= 0" as Expression while quantity is 0, the
    ''' result is True and an issue is added. After quantity becomes 5 the same call gives False,
    ''' and Remove(GetKey) clears the entry under "G:&lt;full type name&gt;:".
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New QuantityRequiredIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Fixed-text Error issue about the source procurement item. Like the other fixed-text classes, its
''' constructor and Assert take only the business object.
''' </summary>
<Serializable()>
Public Class InvalidProcurementToCopyIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Source Procurement Item is invalid.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProcurementToCopyIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidProcurementToCopyIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Caller-worded location issue. The message parameter here is named pStr, but it reaches the base
''' constructor in the same position as strMessage does in the classes above.
''' </summary>
<Serializable()>
Public Class InvalidLocationIssuse
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidLocationIssuse).FullName)
    End Function

    ''' <summary>
    ''' pStr is used only when Expression is True. On the False path it is ignored, because removal
    ''' goes by key alone.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidLocationIssuse(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Caller-worded issue for a missing adjustment reason code. It is kept apart from the comment
''' issue below, so the two are raised and cleared on their own.
''' </summary>
<Serializable()>
Public Class AdjustmentReasonCodeRequiredIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AdjustmentReasonCodeRequiredIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AdjustmentReasonCodeRequiredIssue(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Caller-worded issue for a missing adjustment comment. Its key differs from the reason-code issue
''' only in the type name part.
''' </summary>
<Serializable()>
Public Class AdjustmentCommentRequiredIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AdjustmentCommentRequiredIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AdjustmentCommentRequiredIssue(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Distinct from InvalidLocationIssuse even though the two are built identically. Their keys differ
''' by type name, so a False Assert on one never removes the other's entry.
''' </summary>
<Serializable()>
Public Class InvalidSourceLocationIssuse
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSourceLocationIssuse).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidSourceLocationIssuse(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Caller-worded zero-quantity issue. Its key does not collide with QuantityRequiredIssue, so both
''' can be asserted on one object independently.
''' </summary>
<Serializable()>
Public Class QuantityCanNotBeZeroIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuantityCanNotBeZeroIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New QuantityCanNotBeZeroIssue(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Caller-worded issue for a missing date. The message does not say which date, so callers that
''' need to name the field must put it into pStr.
''' </summary>
<Serializable()>
Public Class DateCanNotBeNullIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, pStr As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, pStr)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DateCanNotBeNullIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStr As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DateCanNotBeNullIssue(BusinessObject, pStr))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
''' <summary>
''' Fixed-text issue about available quantity. It needs no message argument anywhere.
''' </summary>
<Serializable()>
Public Class AvailableQuantityRequiredIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Available Quantity should be greater than 0.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AvailableQuantityRequiredIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AvailableQuantityRequiredIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
<Serializable()>
Partial Public Class UndefaultOtherLocationIssue
    Inherits YesNoIssue
    ''' <summary>
    ''' The YesNoIssue base gets an empty message, and Message is then assigned from the argument.
    ''' The text therefore comes from the caller even though the base constructor never sees it.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub


    ''' <summary>
    ''' Unlike the IssueBase classes, this tolerates a null object. With Nothing it returns a key
    ''' whose Guid part is left empty, leaving just the colon, the full type name and the trailing
    ''' colon.
    ''' </summary>
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(UndefaultOtherLocationIssue).FullName) Else Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UndefaultOtherLocationIssue).FullName)
    End Function

    ''' <summary>
    ''' A null object makes Assert return at once, so nothing is added or removed. The null check at
    ''' the top of GetKey is therefore never reached from here.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
        If BusinessObject Is Nothing Then Return

        If Expression Then
            BusinessObject.ValidationIssues.Add(New UndefaultOtherLocationIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

''' <summary>
''' Caller-worded Error issue for a duplicate procurement entry. It follows the same add-or-remove
''' pattern as the classes above.
''' </summary>
<Serializable()>
Public Class DuplicateProcurementFoundIssue
    Inherits IssueBase


    Public Sub New(ByRef BusinessObject As IBusinessObject, strMessge As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessge)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateProcurementFoundIssue).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessge As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DuplicateProcurementFoundIssue(BusinessObject, strMessge))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class InvalidCreditPercentIssue
    Inherits IssueBase


    ''' <summary>
    ''' The message parameter is strMessge. It is passed straight through to the base unchanged, as
    ''' in the duplicate-procurement issue.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject, strMessge As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessge)

    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCreditPercentIssue).FullName)
    End Function

    ''' <summary>
    ''' Because the key omits the message, raising this issue with different texts on the same
    ''' object still targets a single key. A False call clears it regardless of which text was used.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessge As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidCreditPercentIssue(BusinessObject, strMessge))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Partial Public Class ProcurementDeleteIssue
    Inherits YesNoIssue
    ''' <summary>
    ''' Fixed yes/no question set as Message after the base constructor receives an empty string.
    ''' Its constructor takes the object ByVal, unlike most IssueBase classes here.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = "Do you want to delete this procurement?"
    End Sub

    ''' <summary>
    ''' Unlike the other two YesNoIssue classes, this GetKey has no null check, so a null object
    ''' raises an exception when Guid is read.
    ''' </summary>
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProcurementDeleteIssue).FullName)
    End Function

    ''' <summary>
    ''' True places the delete-confirmation question on the object, and False withdraws it by key.
    ''' The answer handling belongs to YesNoIssue and its consumers, not to this class.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ProcurementDeleteIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

''' <summary>
''' The only issue in the namespace raised at Warning severity. Everything else here is Error.
''' </summary>
<Serializable()>
Public Class CannotChangeFieldIfApptDateIsNotNull
    Inherits IssueBase
    ''' <summary>
    ''' The field name is spliced into the text. "Title" gives "Cannot Edit Title for Appointed
    ''' Members", and Nothing is treated by VB's &amp; operator as empty, which leaves two spaces
    ''' between the words.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject, ByVal pstrFieldName As String)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Cannot Edit " & pstrFieldName & " for Appointed Members")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeFieldIfApptDateIsNotNull).FullName)

    End Function

    ''' <summary>
    ''' GetKey ignores pstrFieldName, so one object holds at most one key for this warning whatever
    ''' field triggered it. A False Assert for any field clears it, even if another field set it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject, ByVal pstrFieldName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeFieldIfApptDateIsNotNull(BusinessObject, pstrFieldName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class CompletedDateCannotBeLessThenAssignedDate
    Inherits IssueBase
    ''' <summary>
    ''' Fixed Error text comparing the completed date with the assigned or start date. The date
    ''' comparison itself is done by the caller and arrives as Expression.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Task Completed Date Cannot be Less Then Task Assigned Date/Start Date.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CompletedDateCannotBeLessThenAssignedDate).FullName)

    End Function

    ''' <summary>
    ''' BusinessObject is passed ByRef here and in the date-order classes that follow. This code
    ''' reads it but never reassigns it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CompletedDateCannotBeLessThenAssignedDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class StartDateCannotBeLessThenAssignedDate
    Inherits IssueBase
    ''' <summary>
    ''' Fixed text for a start date earlier than the assigned date. It shares nothing with the
    ''' completed-date issue except the pattern, so their keys are separate.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Task Start Date Cannot be Less Then Task Assigned Date.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(StartDateCannotBeLessThenAssignedDate).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New StartDateCannotBeLessThenAssignedDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Fixed text for a needed-by date earlier than the assigned date. It is raised and cleared
''' independently of the other date-order issues.
''' </summary>
<Serializable()>
Public Class NeedDateCannotBeLessThenAssignedDate
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Task Needed By Date Cannot be Less Then Task Assigned Date.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NeedDateCannotBeLessThenAssignedDate).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NeedDateCannotBeLessThenAssignedDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class ActivityCannotBeLessThenTaskAssignedDate
    Inherits IssueBase
    ''' <summary>
    ''' Fixed text for an activity date before the task's assigned date. The activity object, not
    ''' the task, is whatever BusinessObject the caller passes.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Activity Date Cannot be Less Then Task Assigned Date.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ActivityCannotBeLessThenTaskAssignedDate).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ActivityCannotBeLessThenTaskAssignedDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class EventNameCanNotbeBlank
    Inherits IssueBase
    ''' <summary>
    ''' Fixed Error text for a missing or invalid event name. The blank test is the caller's
    ''' Expression; this class only records the outcome.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Event Name requies a Valid Event Name.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EventNameCanNotbeBlank).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EventNameCanNotbeBlank(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class DuplicateCommitteeMemberIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor and helpers take the object ByVal by default, unlike the ByRef signatures around
    ''' them. Callers see no difference, since nothing here reassigns the parameter.
    ''' </summary>
    Public Sub New(BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This customer already exists in the committee.")
    End Sub

    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCommitteeMemberIssue).FullName)

    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DuplicateCommitteeMemberIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Fixed Error text for a budget line that the template requires. Blocking the deletion is up to
''' whoever reads ValidationIssues.
''' </summary>
<Serializable()>
Public Class DeleteEventBudgetDetail
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Budget account can not be deleted as it is required with the template.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteEventBudgetDetail).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteEventBudgetDetail(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class LinkEventtoBudget
    Inherits IssueBase
    ''' <summary>
    ''' Fixed text for an event already tied to another budget. The lookup of existing links is done
    ''' outside and supplied as Expression.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Event is already linked to another budget.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(LinkEventtoBudget).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New LinkEventtoBudget(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()>
Public Class InvalidTime
    Inherits IssueBase
    ''' <summary>
    ''' Fixed, general "Invalid Time." text. Since the key carries no field name, one object can
    ''' report only a single instance regardless of how many time fields fail.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Time.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTime).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidTime(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class DuplicateRelationIssue
    Inherits IssueBase
    ''' <summary>
    ''' Fixed text for a relation that already exists on an event. It is keyed by the object being
    ''' validated, not by the relation's target.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This relation already exists for this Event.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateRelationIssue).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DuplicateRelationIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' The comparison with the current date happens in the caller's Expression. Nothing here reads the
''' clock, so re-running Assert is the only way the issue clears once the date becomes valid.
''' </summary>
<Serializable()>
Public Class CompletedDateCannotBeGreaterThenCurrentDate
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Task Completed Date Cannot be Greater then the current Date.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CompletedDateCannotBeGreaterThenCurrentDate).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CompletedDateCannotBeGreaterThenCurrentDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class RelatedTaskCannotbeSameTask
    Inherits IssueBase
    ''' <summary>
    ''' Fixed text for a task related to itself. The identity comparison is left to the caller.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Related Task Cannot be same Task.")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RelatedTaskCannotbeSameTask).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New RelatedTaskCannotbeSameTask(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Public Class InvalidEndDateValidationIssue
    Inherits IssueBase
    ''' <summary>
    ''' Fixed Error text with no caller input. As elsewhere, its key depends only on the object's
    ''' Guid and the class name.
    ''' </summary>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid End Date. End Date cannot be ")

    End Sub
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateValidationIssue).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidEndDateValidationIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
<Serializable()>
Partial Public Class DeleteCommittee
    Inherits YesNoIssue
    ''' <summary>
    ''' Same two-step construction as UndefaultOtherLocationIssue: an empty base message, then
    ''' Message set from the argument.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub


    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
        ' Null-tolerant like UndefaultOtherLocationIssue. A null object yields a key with an empty
        ' Guid part instead of an exception.
        If BusinessObject Is Nothing Then Return String.Format("{0}:{1}:", String.Empty, GetType(DeleteCommittee).FullName) Else Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteCommittee).FullName)
    End Function

    ''' <summary>
    ''' The early return means a null object is silently ignored. A non-null object gets the
    ''' caller's confirmation text added on True and its key removed on False.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
        If BusinessObject Is Nothing Then Return

        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteCommittee(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class


End Namespace
