' Defines the general ledger validation issues. Each is a serializable IssueBase subclass with a
' fixed message and severity, plus a shared GetKey and Assert pair. Callers pass Assert the
' condition that signals the problem: True adds a new issue to the business object's
' ValidationIssues, and False removes the entry whose key GetKey builds. The key is the object's
' Guid, a colon, the issue type's full name and a trailing colon. It never includes the account,
' field name or date passed in, so removal never depends on which value raised the issue.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
    <Serializable>
    Public Class InvalidAccountEntered
        Inherits Validation.IssueBase
        ''' <summary>
        ''' The account text goes straight into the message with Warning severity, so an empty
        ''' account yields "Invalid Account  Entered" with two spaces.
        ''' </summary>
        Public Sub New(ByRef BusinessObject As API.Core.IBusinessObject, Account As String)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Warning,, False, "Invalid Account " & Account & " Entered")
        End Sub

        ''' <summary>
        ''' For an object whose Guid is g, the key is g, a colon, this class's full type name and a
        ''' colon. Account plays no part, so Remove uses the same key for every account.
        ''' </summary>
        Public Shared Function GetKey(ByRef BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAccountEntered).FullName)
        End Function

        ''' <summary>
        ''' Expression must be True when the account is invalid. A later call with False removes the
        ''' issue raised earlier for this object.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As API.Core.IBusinessObject, Account As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAccountEntered(BusinessObject, Account))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class BothCompaniesForInterCompanyAccountCannotBeTheSame
        Inherits Validation.IssueBase
        ''' <summary>
        ''' Raised as a Warning with a fixed message; no company values are passed in, so the
        ''' message cannot name them.
        ''' </summary>
        Public Sub New(ByRef BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Warning,, False, "Companies cannot be same for Intercompany Accounts")
        End Sub

        Public Shared Function GetKey(ByRef BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BothCompaniesForInterCompanyAccountCannotBeTheSame).FullName)
        End Function

        ''' <summary>
        ''' Callers pass True when both companies match; False removes by the object-wide key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BothCompaniesForInterCompanyAccountCannotBeTheSame(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class CannotModifyFixedLengthFlagIssue
        Inherits Validation.IssueBase
        ''' <summary>
        ''' Uses Error severity, unlike the warnings above, and the fixed message names both
        ''' conditions that block changing the flag.
        ''' </summary>
        Public Sub New(ByRef BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error,, False, "Can not modify FixedGLAcctLengthFlag. Either Account Sturure is defined for this organization or Accounts exists for this organization.")
        End Sub

        Public Shared Function GetKey(ByRef BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotModifyFixedLengthFlagIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression should be True when the flag change must be refused; passing False removes
        ''' the earlier issue for this object.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotModifyFixedLengthFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class CannotModifyField
        Inherits Validation.IssueBase
        ''' <summary>
        ''' The field name is joined after an empty string, so a Nothing name becomes empty and the
        ''' message starts with a space: " cannot be added or modified...".
        ''' </summary>
        Public Sub New(FieldName As String, ByRef BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error,, False, "" & FieldName & " cannot be added or modified. Accounts exist for this Organization")
        End Sub

        Public Shared Function GetKey(ByRef BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotModifyField).FullName)
        End Function

        ''' <summary>
        ''' FieldName only shapes the message. GetKey ignores it, so a False call removes by the
        ''' same key whichever field name raised the issue.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, FieldName As String, ByRef BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotModifyField(FieldName, BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class InvalidGLShippingAccountEffectiveBeginAndEndDateIssue
        Inherits Validation.IssueBase
        Public Sub New(ByRef BusinessObject As API.Core.IBusinessObject)
            ' Warning with a fixed message; the two dates themselves are not passed in, so the
            ' message cannot show them.
            MyBase.New(BusinessObject, "",
                       Validation.IssueSeverityEnum.Warning,, False, "Effective End Date cannot be less than Effective Begin Date.")
        End Sub

        Public Shared Function GetKey(ByRef BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGLShippingAccountEffectiveBeginAndEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Callers pass True when the end date falls before the begin date.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidGLShippingAccountEffectiveBeginAndEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class DuplicateGLShippingAccountEffectiveBeginDateIssue
        Inherits Validation.IssueBase
        ''' <summary>
        ''' The date arrives already formatted as text and is placed after "Duplicate Effective
        ''' Begin Date : ", so the caller decides its format; these parameters are ByVal, unlike the
        ''' classes above.
        ''' </summary>
        Public Sub New(BusinessObject As API.Core.IBusinessObject, strDate As String)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Warning,, False, String.Format("Duplicate Effective Begin Date : {0}", strDate))
        End Sub

        Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateGLShippingAccountEffectiveBeginDateIssue).FullName)
        End Function

        ''' <summary>
        ''' strDate is used only when Expression is True. On False the issue is removed by key and
        ''' strDate is ignored.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject, strDate As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateGLShippingAccountEffectiveBeginDateIssue(BusinessObject, strDate))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Partial Public Class AccountHasBeenReferencedCannotDeleteIssue
        Inherits Validation.IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strAccount As String, ByVal strTable As String)
            ' The message names both the account and the referencing table; for example, account A
            ' and table T give "Account A cannot be deleted: it is referenced in T.".
            MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Account {0} cannot be deleted: it is referenced in {1}.", strAccount, strTable))
        End Sub
        Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AccountHasBeenReferencedCannotDeleteIssue).FullName)
        End Function

        ''' <summary>
        ''' The account and table serve only to build the message; removal uses the object-wide key,
        ''' so any table's issue for this object shares one key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject, strAccount As String, strTable As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AccountHasBeenReferencedCannotDeleteIssue(BusinessObject, strAccount, strTable))
            Else : BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class RevenueAccountPairCannotDeleteIssue
        Inherits Validation.IssueBase
        Public Sub New(BusinessObject As API.Core.IBusinessObject)
            ' Error severity with a fixed message that names Products as the referencing data.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error,, False, "Cannot delete this revenue account pair as it is referenced by Products.")
        End Sub

        Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RevenueAccountPairCannotDeleteIssue).FullName)
        End Function

        ''' <summary>
        ''' Pass True when products still reference the pair.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New RevenueAccountPairCannotDeleteIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class CannotDeleteSegmentIssue
        Inherits Validation.IssueBase
        Public Sub New(BusinessObject As API.Core.IBusinessObject)
            ' Error severity; the message gives use by a GL account as the reason.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error,, False, "Segment can not be deleted. It is being used by GL account.")
        End Sub

        Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteSegmentIssue).FullName)
        End Function

        ''' <summary>
        ''' Pass True when a GL account uses the segment; False removes any earlier delete issue for
        ''' this object.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeleteSegmentIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable>
    Public Class CannotChangeSegmentIssue
        Inherits Validation.IssueBase
        Public Sub New(BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error,, False, "Segment value can not be changed. It is being used by GL account.")
        End Sub

        ''' <summary>
        ''' This key differs from CannotDeleteSegmentIssue's because each uses its own type name, so
        ''' removing one never names the other.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeSegmentIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotChangeSegmentIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
