' Defines the award validation issues that business objects raise and clear through their
' ValidationIssues collection. Each class pairs a fixed or caller-supplied message with a shared
' Assert. Assert adds a new issue when its expression is true. Otherwise it removes the entry
' stored under the key from GetKey. Keys join the object's Guid and the issue's full type name,
' and property-scoped issues append the property name, so one object can hold separate issues of
' one type for different properties. The two YesNoIssue classes set their question through Message
' after the base constructor runs.
Imports CALNENIX.API.core
Imports CALNENIX.API.core.validation


Namespace AwardInfo

#Region "Issue Classes"

    ''' <summary>
    ''' Raised on the object itself rather than on a property, because the property name given to
    ''' the base is empty.
    ''' </summary>
    <Serializable()>
    Public Class MaxNomineesCountReachedIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "Sorry, the maximum number of nominations was just reached for this award. We appreciate your interest.")
        End Sub

        ''' <summary>
        ''' Yields Guid, colon, full type name, colon; the last slot is empty because this issue has
        ''' no property, so an object with Guid g gets "g:&lt;full type name&gt;:". Shadows hides
        ''' the inherited GetKey for calls made through this type.
        ''' </summary>
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(MaxNomineesCountReachedIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a fresh issue and False removes by key, so one call both raises and clears the
        ''' issue as the condition changes between validation passes.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MaxNomineesCountReachedIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidDocumentIssue
        Inherits IssueBase

        ''' <summary>
        ''' Its type name differs from InvalidDocumentAttachedIssue, so the two are keyed and
        ''' cleared independently even for the same object.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Attachment.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(InvalidDocumentIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDocumentIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class ErrorUploadingRelatedDocumentIssue
        Inherits IssueBase

        ''' <summary>
        ''' The message comes wholly from the caller; nothing fixed is added to it.
        ''' </summary>
        Public Sub New(businessobject As IBusinessObject, ErrorMessage As String)
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(ErrorUploadingRelatedDocumentIssue).FullName)
        End Function

        ''' <summary>
        ''' Unlike every other Assert in this file, the object comes before the expression, so
        ''' positional callers must pass object, condition, message. The message is not part of the
        ''' key, so a False call clears the issue whatever message raised it.
        ''' </summary>
        Public Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ErrorUploadingRelatedDocumentIssue(businessobject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class
    <Serializable()>
    Public Class InvalidDocumentAttachedIssue
        Inherits IssueBase

        ''' <summary>
        ''' Caller-supplied message as above, but a separate type, so its key never collides with
        ''' ErrorUploadingRelatedDocumentIssue.
        ''' </summary>
        Public Sub New(businessobject As IBusinessObject, ErrorMessage As String)
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(InvalidDocumentAttachedIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDocumentAttachedIssue(businessobject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class DuplicateRecordIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String)
            ' The property name is both the issue's property and part of the text; for example
            ' "Email" gives "Record exists for this Email."
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Error, Nothing, False, $"Record exists for this {PropertyName}.")
        End Sub

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' The third slot holds the property name, e.g. "g:&lt;full type name&gt;:Email", so
        ''' duplicates on different properties coexist and clearing one leaves the others.
        ''' </summary>
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject, PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", businessobject.Guid, GetType(DuplicateRecordIssue).FullName, PropertyName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateRecordIssue(businessobject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If
        End Sub

        ''' <summary>
        ''' Builds the same key as the default-message overload, so a custom-message issue and a
        ''' default-message issue on one property clear each other.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateRecordIssue(businessobject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If
        End Sub
    End Class
    <Serializable()>
    Public Class InvalidFileIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, FileName As String)
            ' The file name appears only in the message, not in the key.
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, $"File '{FileName}' does not exist.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(InvalidFileIssue).FullName)
        End Function

        ''' <summary>
        ''' Because the key ignores FileName, an object holds one such issue at a time, and a False
        ''' call with any file name clears it.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, FileName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFileIssue(businessobject, FileName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidAwardProgramMasterIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Not tied to a property; the key has an empty last slot like the other object-level
            ' issues.
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "At least one Award should be defined.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(InvalidAwardProgramMasterIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAwardProgramMasterIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Partial Public Class AwardPaymentRequiredYesNoIssueBase
        Inherits YesNoIssue

        ''' <summary>
        ''' Message is assigned after the base constructor, so this question replaces any text the
        ''' base set; the property name is empty.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Message = "The award has a product. Turning Payment Required off also clears the product. Do you want to continue?"
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(AwardPaymentRequiredYesNoIssueBase).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' A Nothing object returns without adding or removing anything;
            ' AwardMasterFlagChangeYesNoIssueBase is the only other Assert here that does this.
            If BusinessObject Is Nothing Then Return
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AwardPaymentRequiredYesNoIssueBase(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class CannotChangeAwardPropertyValueIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String)
            ' Warning severity, not Error; for example PropertyName "Category" gives "Nomination
            ' exist, cannot change Category."
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Warning, Nothing, False, $"Nomination exist, cannot change {PropertyName}.")
        End Sub

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Warning, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' Keyed per property, so a warning on one property is cleared without touching warnings on
        ''' others.
        ''' </summary>
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject, PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", businessobject.Guid, GetType(CannotChangeAwardPropertyValueIssue).FullName, PropertyName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotChangeAwardPropertyValueIssue(businessobject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If

        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotChangeAwardPropertyValueIssue(businessobject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If

        End Sub

    End Class

    <Serializable()>
    Public Class InvalidAwardPropertyValueIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String)
            ' The Error counterpart of the warning class above; the type name in its key differs,
            ' so an error and a warning on the same property are tracked separately.
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Error, Nothing, False, $"Value is not valid for {PropertyName}.")
        End Sub

        Public Sub New(BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            MyBase.New(businessobject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject, PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", businessobject.Guid, GetType(InvalidAwardPropertyValueIssue).FullName, PropertyName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAwardPropertyValueIssue(businessobject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If

        End Sub

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAwardPropertyValueIssue(businessobject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If

        End Sub
    End Class

    <Serializable()>
    Public Class InvalidMaximumNomineesIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Object-level error; the comparison with submitted nominations is made by the caller
            ' that passes the expression.
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "Maximum nominees cannot be less than the current submitted nominations.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(InvalidMaximumNomineesIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMaximumNomineesIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If

        End Sub


    End Class

    <Serializable()>
    Partial Public Class AwardMasterFlagChangeYesNoIssueBase
        Inherits YesNoIssue

        ''' <summary>
        ''' The property name goes to the YesNoIssue base and into the question, e.g. "…Do you want
        ''' to change ActiveFlag on them as well?"
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName)
            Message = $"Active award programs belong to this award. Do you want to change {PropertyName} on them as well?"
        End Sub

        ''' <summary>
        ''' Including the property name gives each flag its own question, so confirming or clearing
        ''' one flag leaves the others pending.
        ''' </summary>
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject, PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", businessobject.Guid, GetType(AwardMasterFlagChangeYesNoIssueBase).FullName, PropertyName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, PropertyName As String)
            ' Returns quietly on a Nothing object, as the payment-required question does.
            If BusinessObject Is Nothing Then Return
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AwardMasterFlagChangeYesNoIssueBase(businessobject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject, PropertyName))
            End If
        End Sub
    End Class


    <Serializable()>
    Public Class DocumentRequiredFlagIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Warning severity and object-level, so it is not attached to any one property.
            MyBase.New(businessobject, "", IssueSeverityEnum.Warning, Nothing, False, "Nominations exist, cannot update from No to Yes.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(DocumentRequiredFlagIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DocumentRequiredFlagIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class NomineeRecognitionIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Object-level error; the expression comparing winners with the recognition-level
            ' quantity is worked out by the caller.
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "The number of award winners cannot exceed award quantity defined for the award recognition level.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(NomineeRecognitionIssue).FullName)
        End Function


        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NomineeRecognitionIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If

        End Sub
    End Class

    <Serializable()>
    Public Class RequiredNominatorQuestionIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Object-level error; whether every required question is answered is decided by the
            ' caller's expression.
            MyBase.New(businessobject, "", IssueSeverityEnum.Error, Nothing, False, "Not all required questions are answered.")
        End Sub

        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", businessobject.Guid, GetType(RequiredNominatorQuestionIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New RequiredNominatorQuestionIssue(businessobject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(businessobject))
            End If

        End Sub
    End Class

#End Region

End Namespace
