' Defines the committee validation issues. Each class derives from IssueBase, fixes its severity
' and message in its constructor, and offers GetKey and Assert. Assert adds a new issue to the
' object's ValidationIssues when its expression is True and otherwise removes the entry stored
' under GetKey's key, so callers repeat the check on each validation pass to keep the list
' current. The key holds only the object's Guid and the issue's full type name, each followed by a
' colon, so it never depends on the field names passed to the field-specific issues.
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Core.Validation
Namespace CommitteeInfo
''' <summary>
''' An issue with Error severity and a fixed message, raised by passing True to Assert.
''' </summary>
<Serializable()>
Public Class InvalidAddressSpecifiedForCommitteeMember
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "I)nvalid Address Specified")
    End Sub

    ''' <summary>
    ''' For an object whose Guid is G, the key is G, a colon, this class's full name and a closing
    ''' colon.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAddressSpecifiedForCommitteeMember).FullName)
    End Function

    ''' <summary>
    ''' True adds a new issue instance; False removes whatever is stored under this object's key for
    ''' this type.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidAddressSpecifiedForCommitteeMember(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidAddressSpecifiedForCommitteeMember.GetKey(BusinessObject))
        End If

    End Sub
End Class


''' <summary>
''' Raised by CommitteeStructureMaster.Validate when ValidateBeginDate returns False for a newly
''' added structure.
''' </summary>
<Serializable()>
Public Class BeginDateGreaterThanPreviousBeginDatesOfSameCommittee
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Begin Date for the new structure should be later than the begin date for any existing structures ")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BeginDateGreaterThanPreviousBeginDatesOfSameCommittee).FullName)
    End Function

    ''' <summary>
    ''' The caller passes the negated check result, so a passing begin date removes the issue.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BeginDateGreaterThanPreviousBeginDatesOfSameCommittee(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(BeginDateGreaterThanPreviousBeginDatesOfSameCommittee.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' An issue with Error severity and fixed text about the source committee.
''' </summary>
<Serializable()>
Public Class InvalidSourceCommittee
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Source Committee entered")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSourceCommittee).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidSourceCommittee(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidSourceCommittee.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' Warning severity; the field name is only inserted into the message, so "Term Code" yields
''' "Committee Members Exist. Changing Term Code might affect their Committee Memberships".
''' </summary>
<Serializable()>
Public Class WarningOnChangeOfNoOfMembersAndTermCode
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Committee Members Exist. Changing " & pstrFieldName & " might affect their Committee Memberships")
    End Sub

    ''' <summary>
    ''' The field name is left out of the key, so the Term Code and Number Of Members warnings on
    ''' one object share it.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WarningOnChangeOfNoOfMembersAndTermCode).FullName)
    End Function

    ''' <summary>
    ''' The field name is used only when an issue is added; removal works by key alone.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New WarningOnChangeOfNoOfMembersAndTermCode(BusinessObject, pstrFieldName))
        Else
            BusinessObject.ValidationIssues.Remove(WarningOnChangeOfNoOfMembersAndTermCode.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' A warning whose message names the field that cannot be edited for appointed members.
''' </summary>
<Serializable()>
Public Class CannotChangeFieldIfApptDateIsNotNull
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Cannot Edit " & pstrFieldName & " for Appointed Members")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeFieldIfApptDateIsNotNull).FullName)
    End Function

    ''' <summary>
    ''' Clearing this issue for one field removes the entry for that object whichever field raised
    ''' it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeFieldIfApptDateIsNotNull(BusinessObject, pstrFieldName))
        Else
            BusinessObject.ValidationIssues.Remove(CannotChangeFieldIfApptDateIsNotNull.GetKey(BusinessObject))
        End If

    End Sub
End Class

<Serializable()>
Partial Public Class CannotChangeFieldIfApptDateIsNull
    Inherits IssueBase

    ''' <summary>
    ''' Both names go into the text, so "Start" and "End" give "Cannot Edit Start until End is
    ''' entered".
    ''' </summary>
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName1 As String, ByVal pstrFieldName2 As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Cannot Edit " & pstrFieldName1 & " until " & pstrFieldName2 & " is entered")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeFieldIfApptDateIsNull).FullName)
    End Function

    ''' <summary>
    ''' Both field names are used only when adding; removal uses the per-object key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject, ByVal pstrFieldName1 As String, ByVal pstrFieldName2 As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeFieldIfApptDateIsNull(BusinessObject, pstrFieldName1, pstrFieldName2))
        Else
            BusinessObject.ValidationIssues.Remove(CannotChangeFieldIfApptDateIsNull.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' Unlike the other issues, this constructor passes "APP" and a number to the base class instead of
''' message text, so its text does not appear here.
''' </summary>
<Serializable()>
Public Class InvalidTermDate
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "APP", 144)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTermDate).FullName)
    End Function

    ''' <summary>
    ''' Same add-or-remove pattern; the caller decides what makes the term date invalid.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidTermDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidTermDate.GetKey(BusinessObject))
        End If

    End Sub
End Class


''' <summary>
''' An issue with Error severity whose fixed text requires a nominated-by customer whenever an
''' appointed date is defined.
''' </summary>
<Serializable()>
Public Class NominatedbyNotEntered
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "If appointed date is defined, nominated by customer is required.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NominatedbyNotEntered).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NominatedbyNotEntered(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(NominatedbyNotEntered.GetKey(BusinessObject))
        End If

    End Sub
End Class


''' <summary>
''' An issue with Error severity asking for either a suggested-by or a nominated-by customer.
''' </summary>
<Serializable()>
Public Class SuggestedandNominatedNotEntered
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Please enter suggested by or nominated by customer.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SuggestedandNominatedNotEntered).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New SuggestedandNominatedNotEntered(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(SuggestedandNominatedNotEntered.GetKey(BusinessObject))
        End If

    End Sub
End Class
''' <summary>
''' An issue with Error severity and fixed text about the term end date; the caller supplies the
''' condition.
''' </summary>
<Serializable()>
Public Class InvalidTermEndDate
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Term End Date.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTermEndDate).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidTermEndDate(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidTermEndDate.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' An issue with Error severity stating that the term end date may not precede the term begin date;
''' the caller makes the comparison and passes the result as Expression.
''' </summary>
<Serializable()>
Public Class TermEndDateLessThanTermBeginDateIssue
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Term End Date can not be less than Term Begin Date.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TermEndDateLessThanTermBeginDateIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New TermEndDateLessThanTermBeginDateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(TermEndDateLessThanTermBeginDateIssue.GetKey(BusinessObject))
        End If

    End Sub
End Class


''' <summary>
''' An issue with Error severity for a position code that is not valid.
''' </summary>
<Serializable()>
Public Class InvalidCommitteePositionCode
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Committee Position Code entered")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCommitteePositionCode).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidCommitteePositionCode(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidCommitteePositionCode.GetKey(BusinessObject))
        End If

    End Sub
End Class

''' <summary>
''' Keyed separately from InvalidCommitteePositionCode, so asserting one never removes the other.
''' </summary>
<Serializable()>
Public Class InactiveCommitteePositionCode
    Inherits IssueBase
    Public Sub New(ByRef BusinessObject As Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Inactive Committee Position Code entered")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveCommitteePositionCode).FullName)
    End Function

    ''' <summary>
    ''' True adds an inactive-code issue; False removes this type's entry for the object.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InactiveCommitteePositionCode(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InactiveCommitteePositionCode.GetKey(BusinessObject))
        End If

    End Sub
End Class
End Namespace
