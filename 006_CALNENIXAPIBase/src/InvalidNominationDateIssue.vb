' Defines validation issue types for the award objects, each an IssueBase subclass with a fixed
' severity and a fixed or caller-supplied message. Every class follows one pattern. A shared
' Assert adds a new issue to the object's ValidationIssues when its expression is true. Otherwise
' it removes the entry under the key GetKey builds from the object's Guid, the issue type's full
' name and, for two types, a property name. CanDelete and Validate call Assert on every
' evaluation, so an issue appears and disappears as the condition changes.
Imports CALNENIX.API.Generated
''' <summary>
''' Error-severity issue for a date property; the caller passes both the property name and the
''' message.
''' </summary>
<Serializable()> Public Class InvalidNominationDateIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject, PropertyName As String, ErrorMessage As String)
        MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub
    ''' <summary>
    ''' Includes the property name, so issues for different properties of the same object get
    ''' different keys.
    ''' </summary>
    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject, PropertyName As String) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidNominationDateIssue).FullName}:{PropertyName}"
    End Function
    ''' <summary>
    ''' True adds a new issue; False removes the entry under this object's key for that property, so
    ''' one call both raises and clears.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, PropertyName As String, ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidNominationDateIssue(BusinessObject, PropertyName, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class
''' <summary>
''' Error-severity issue with no property name, so its key ends in an empty segment and is the same
''' for every call on one object.
''' </summary>
<Serializable()> Public Class InvalidWebDisplayDateIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject, ErrorMessage As String)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidWebDisplayDateIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidWebDisplayDateIssue(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Information-severity issue with a fixed message about assigned reviewers; callers supply only
''' the condition and the object.
''' </summary>
<Serializable()> Public Class ReviewerTypeIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Reviewers are assigned. Cannot change the Reviewer Type.")
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(ReviewerTypeIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ReviewerTypeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Information-severity issue whose message comes from the caller; the key ignores the message, so
''' different messages on one object share a key.
''' </summary>
<Serializable()> Public Class InvalidNomineeStatusIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject, ErrorMessage As String)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing, False, ErrorMessage)
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidNomineeStatusIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidNomineeStatusIssue(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Information-severity issue raised from CanDelete in AwardProgramRecognition and
''' AwardProgramReviewer, with the item label passed as the property name.
''' </summary>
<Serializable()> Public Class DeleteAwardObjectIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject, PropertyName As String, ErrorMessage As String)
        MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Information, Nothing, False, ErrorMessage)
    End Sub
    ''' <summary>
    ''' Unlike the InvalidNominationDateIssue key, this one ends with a colon after the property
    ''' name.
    ''' </summary>
    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject, PropertyName As String) As String
        Return $"{BusinessObject.Guid}:{GetType(DeleteAwardObjectIssue).FullName}:{PropertyName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, PropertyName As String, ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteAwardObjectIssue(BusinessObject, PropertyName, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class


''' <summary>
''' Error-severity issue with a fixed self-nomination message and no property part in its key.
''' </summary>
<Serializable()> Public Class InvalidNominatorIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Self nomination is not allowed.")
    End Sub
    Public Overloads Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidNominatorIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidNominatorIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Error-severity issue with a fixed message; Assert takes only the condition and the object.
''' </summary>
<Serializable()> Public Class InvalidReviewerIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Reviewer.")
    End Sub
    Public Overloads Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidReviewerIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidReviewerIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Error-severity issue with a caller-supplied message; all nominee messages for one object share a
''' single key.
''' </summary>
<Serializable()> Public Class InvalidNomineeIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject, Message As String)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub
    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidNomineeIssue).FullName}:"
    End Function
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidNomineeIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


''' <summary>
''' Error-severity eligibility issue with a fixed message; the key has no property part.
''' </summary>
<Serializable()> Public Class NomineeMustBeMemberIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False,
                   "Nominees must be members and, therefore, this nominee is not eligible for nomination.")
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(NomineeMustBeMemberIssue).FullName}:"
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NomineeMustBeMemberIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


''' <summary>
''' Error-severity eligibility issue with a fixed message, keyed per object like
''' NomineeMustBeMemberIssue but under its own type name.
''' </summary>
<Serializable()> Public Class PreviousWinnerIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False,
                   "This nominee has previously received this award and, therefore, is not eligible for nomination.")
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(PreviousWinnerIssue).FullName}:"
    End Function

    ''' <summary>
    ''' In this class, only a call with False removes the issue from ValidationIssues.
    ''' </summary>
    Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PreviousWinnerIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
