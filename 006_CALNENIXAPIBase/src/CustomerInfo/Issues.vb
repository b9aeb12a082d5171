' Defines the validation issues raised against customer business objects, each class standing for
' one rule failure with a fixed or caller-supplied message and a severity. Most classes pair a
' constructor with two shared methods. GetKey builds a "Guid:FullTypeName:" string; the last three
' classes add a field or code name as a third segment. Assert adds a new issue to the object's
' ValidationIssues when its condition is True and removes the entry under that key when it is
' False. Callers can therefore run Assert on every validation pass with the current result, so an
' issue raised earlier is cleared once its condition no longer holds. Classes built on YesNoIssue
' or CustomerYesNoIssueBase carry Yes/No style issues, while the IssueBase classes are plain
' errors, warnings or information.
Imports System.Web.UI.WebControls
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace CustomerInfo

#Region "Customer Issues"

    ''' <summary>
    ''' Error-severity issue whose text is not fixed in the class: Assert picks one of two messages
    ''' from its flags and passes it in.
    ''' </summary>
    <Serializable()> Public Class InvalidCommunicationPurpose
        Inherits IssueBase

        ''' <summary>
        ''' Passes an empty field name, Error severity, Nothing for the fourth base argument and
        ''' False for the response flag, then the message Assert already built.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' Builds "Guid:FullTypeName:". When the object is Nothing the Guid slot is empty, so the
        ''' key starts with a colon instead of throwing. The trailing colon keeps the same
        ''' three-part shape as the field-specific keys further down.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidCommunicationPurpose).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCommunicationPurpose).FullName)
            End If
        End Function
        ''' <summary>
        ''' A Nothing object makes Assert return without touching any collection. A True Expression
        ''' adds a new issue. A False one removes the entry under GetKey, so an issue raised on an
        ''' earlier pass disappears once the condition clears.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal IsSolicitation As Boolean, ByVal IsCanPlaceOrder As Boolean)

            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                ' IsSolicitation is tested first, so when both flags are True the PROMOTION text
                ' wins. With IsSolicitation=False and IsCanPlaceOrder=True the ORDER/INVOICE text
                ' is used. With both False the message stays empty, but the issue is still added.
                Dim Message As String = String.Empty
                If IsSolicitation = True Then
                    Message = "Communication Purpose cannot be PROMOTION, when customer is not allowed solicitation."
                ElseIf IsCanPlaceOrder = True Then
                    Message = "Communication Purpose cannot be ORDER or INVOICE, when  customer can not place order."
                End If
                BusinessObject.ValidationIssues.Add(New InvalidCommunicationPurpose(BusinessObject, Message))
            Else
                ' Removal looks up the same string GetKey builds. It finds the issue only if the
                ' collection stored it under that key, so the key format and the issue's own key
                ' must stay in step.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error issue with a fixed message and no caller input beyond the business object.
    ''' </summary>
    <Serializable()> Public Class InValidSubsystem
        Inherits IssueBase

        ''' <summary>
        ''' The message is hard-coded here; every instance of this issue shows the same text.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "In Valid Subsystem.")
        End Sub

        ''' <summary>
        ''' Same key scheme as the other guarded classes: a Nothing object yields an empty Guid
        ''' segment rather than an exception.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InValidSubsystem).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidSubsystem).FullName)
            End If
        End Function
        ''' <summary>
        ''' The Nothing guard comes before both branches, so a missing object neither adds nor
        ''' removes anything.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InValidSubsystem(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Error issue with a fixed message about the emergency contact flag and emergency name; Assert
    ''' only reports the condition the caller computed.
    ''' </summary>
    <Serializable()> Public Class InValidEmergencyContactFlag
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "InValidEmergencyContactFlag must be 'Y' when EmergencyName is mentioned.")
        End Sub
        ''' <summary>
        ''' Key is "Guid:FullTypeName:", with an empty Guid segment when the object is Nothing.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InValidEmergencyContactFlag).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidEmergencyContactFlag).FullName)
            End If
        End Function
        ''' <summary>
        ''' A Nothing object exits early. Otherwise True adds the issue and False removes any
        ''' earlier one by key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InValidEmergencyContactFlag(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Warning-severity issue, unlike the error issues around it, so its default text asks the user
    ''' to contact an administrator rather than stating a field rule.
    ''' </summary>
    <Serializable()> Public Class InvalidOptionsInReceiptTypeCode : Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' The base is given a default message first. The constructor body may then overwrite
            ' it with the caller's text.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Warning, Nothing, False,
                   "Invalid Options in Receipt Type code. Please contact system Administrator.")

            ' Only a non-empty caller message replaces the default. The optional "" from Assert
            ' keeps the default text. A Nothing message would raise NullReferenceException on
            ' .Length, so callers pass "" rather than Nothing.
            If Message.Length > 0 Then
                Me.Message = Message
            End If
        End Sub

        ''' <summary>
        ''' Has no Nothing check: reading Guid from a Nothing object raises NullReferenceException.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionsInReceiptTypeCode).FullName)
        End Function

        ''' <summary>
        ''' Has no Nothing guard, so a Nothing object fails in both branches. The message is
        ''' forwarded only when the issue is added; removal ignores it.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean,
                                ByVal BusinessObject As IBusinessObject, Optional ByVal Message As String = "")
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InvalidOptionsInReceiptTypeCode(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    <ValidationIssueAttribute(Name:="CusCommunicationPreferenceDetailsIssue", _
                          Caption:="Delete Communication Preference", _
                          Message:="This communication method is linked to a communication preference. Deleting this communication method will also delete the communication preference. Do you want to proceed?", Subsystem:="CUS")> _
    <Core.ValidationIssues.ValidationIssueOption(Core.Validation.StandardResponseEnum.Yes, "Yes")> _
    <Core.ValidationIssues.ValidationIssueOption(Core.Validation.StandardResponseEnum.No, "No")> _
    Partial Public Class CusCommunicationPreferenceDetailsIssue : Inherits YesNoIssue

        ''' <summary>
        ''' Passes only the object and an empty string to YesNoIssue. The caption, message,
        ''' subsystem and Yes/No options for this issue are declared in the attributes on the class
        ''' rather than set here.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
        End Sub

        ''' <summary>
        ''' Key has no Nothing branch: a Nothing object throws on Guid.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CusCommunicationPreferenceDetailsIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds the confirmation issue when Expression is True and removes it by key otherwise.
        ''' There is no guard for a Nothing object.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CusCommunicationPreferenceDetailsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with a fixed message about missing emergency communication location codes.
    ''' </summary>
    <Serializable()> Public Class InValidEmergencyLocationCodeIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Emergency Communication Location Code for Emergency Contact does not exist. Please add valid Emergecy Location codes.")
        End Sub
        ''' <summary>
        ''' Nothing-safe key: with no object the Guid segment is empty.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InValidEmergencyLocationCodeIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidEmergencyLocationCodeIssue).FullName)
            End If
        End Function
        ''' <summary>
        ''' Early exit on Nothing, then the usual add-on-True, remove-on-False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InValidEmergencyLocationCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Warning issue with no Assert method. Callers construct and add it themselves and use GetKey
    ''' to remove it.
    ''' </summary>
    <Serializable()> Public Class InvalidPriorityIssue : Inherits Core.Validation.IssueBase

        Public Sub New(BusinessObject As IBusinessObject, Priority As String)
            ' Uses the one-argument base constructor and sets severity, response flag and caption
            ' afterwards, instead of passing them to the base.
            MyBase.New(BusinessObject)

            Severity = Core.Validation.IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Priority Issue"
            ' Priority is a String compared with the Integer -1, so VB converts it to a number
            ' first. "-1" picks the generic text, while "3" gives "Invalid Priority entered. 3
            ' already exists or Priority is out of sequence.". A non-numeric string raises
            ' InvalidCastException at this comparison.
            If Priority = -1 Then
                Message = "Invalid Priority entered. Priority already exists or Priority is out of sequence."
            Else
                Message = "Invalid Priority entered. " + CStr(Priority) + " already exists or Priority is out of sequence."
            End If
        End Sub

        ''' <summary>
        ''' Key is "Guid:FullTypeName:" with no Nothing check, for removing an issue added by the
        ''' caller.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPriorityIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Yes/No issue built on CustomerYesNoIssueBase. Its message ends in "Proceed?", so it asks for
    ''' confirmation rather than blocking outright.
    ''' </summary>
    <Serializable()> Public Class MultipleSalesTerritoryAssignmentIssue : Inherits CustomerYesNoIssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' CType to Core.BusinessObject raises InvalidCastException when the IBusinessObject is
            ' some other implementation. The empty string and Nothing are passed on to the base
            ' unchanged.
            MyBase.New(CType(BusinessObject, Core.BusinessObject), "", Nothing)

            ' Caption and message are set after base construction and replace whatever the base
            ' assigned.
            Caption = "Multiple Sales Territory Assignment Issue"
            Message = "More than one sales territory was selected. Only the first one will be assigned. Proceed?"
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MultipleSalesTerritoryAssignmentIssue).FullName)
        End Function

        ''' <summary>
        ''' No Nothing guard: True adds a new issue and False removes by key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MultipleSalesTerritoryAssignmentIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Error issue raised when a customer mixes SALES_REP and SALES_TERRITORY assignment codes. The
    ''' check itself is done by the caller.
    ''' </summary>
    <Serializable()> Public Class SalesAssignmentTypeCodeIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Customer cannot have a combination of SALES_REP and SALES_TERRITORY Sales Assignment Codes.")
        End Sub
        ''' <summary>
        ''' Key has a fixed Guid-and-type shape. A Nothing object raises NullReferenceException
        ''' here.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesAssignmentTypeCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds on True and removes on False, with no guard for a Nothing object.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New SalesAssignmentTypeCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Partial Public Class IsValidPrimaryRelationShip : Inherits CustomerYesNoIssueBase

        ''' <summary>
        ''' The object is cast to Core.BusinessObject for the base, which throws for other
        ''' IBusinessObject types. The caller's text then becomes the message.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(CType(BusinessObject, Core.BusinessObject))
            Message = strMessage
        End Sub
        ''' <summary>
        ''' Same "Guid:FullTypeName:" key scheme; one entry of this type per business object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsValidPrimaryRelationShip).FullName)
        End Function

        ''' <summary>
        ''' The caller supplies the message on every call, but it is used only when the issue is
        ''' added.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New IsValidPrimaryRelationShip(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Partial Public Class IsCustomerSave : Inherits CustomerYesNoIssueBase

        ''' <summary>
        ''' Yes/No issue whose entire text comes from the caller. The constructor only casts the
        ''' object and stores the message.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(CType(BusinessObject, Core.BusinessObject))
            Message = strMessage
        End Sub
        ''' <summary>
        ''' Key is one per object, so a second True Assert with a different message targets the same
        ''' key.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsCustomerSave).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue with strMessage. False removes by key, whatever message was used
        ''' when it was added.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New IsCustomerSave(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue whose message is supplied entirely by the caller, with empty field name and no
    ''' response required.
    ''' </summary>
    <Serializable()> Public Class AlreadyRegistered
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub
        ''' <summary>
        ''' No Nothing handling here; the Guid read throws on a Nothing object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AlreadyRegistered).FullName)
        End Function
        ''' <summary>
        ''' strMessage matters only on the add branch.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New AlreadyRegistered(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Error issue with caller-supplied text, built the same way as the class above but keyed by
    ''' its own type name.
    ''' </summary>
    <Serializable()> Public Class WalkerRegisteredAsTeam
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub
        ''' <summary>
        ''' Using the type's full name in the key keeps this issue separate from other issues on the
        ''' same object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WalkerRegisteredAsTeam).FullName)
        End Function
        ''' <summary>
        ''' Add-on-True and remove-on-False, with no Nothing guard.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New WalkerRegisteredAsTeam(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue carrying the caller's message. It is raised when Expression is True, whatever
    ''' the class name suggests about the result.
    ''' </summary>
    <Serializable()> Public Class IsPasswordCorrect
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)

        End Sub
        ''' <summary>
        ''' "Guid:FullTypeName:" key without a Nothing branch.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IsPasswordCorrect).FullName)
        End Function
        ''' <summary>
        ''' The caller decides what True means; this method only adds or removes the issue
        ''' accordingly.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New IsPasswordCorrect(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue whose message names the offending columns; the text is composed in Assert, not
    ''' in the constructor.
    ''' </summary>
    <Serializable()> Public Class InValidMergeColumn
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' Nothing-safe key: an absent object gives an empty Guid segment.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InValidMergeColumn).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidMergeColumn).FullName)
            End If
        End Function

        ''' <summary>
        ''' Returns at once for a Nothing object. strColumnNames is inserted verbatim, so the caller
        ''' controls its separators.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strColumnNames As String)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                Dim Message As String = String.Empty
                ' Example: strColumnNames "NAME, EMAIL" gives "Cannot define columns (NAME, EMAIL)
                ' of CUSTOMER table in Duplicate Customer setup.".
                Message = "Cannot define columns (" & strColumnNames & ") of CUSTOMER table in Duplicate Customer setup."
                BusinessObject.ValidationIssues.Add(New InValidMergeColumn(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Error issue with a fixed message for a record that is still referenced in orders; the
    ''' reference check is left to the caller.
    ''' </summary>
    <Serializable()> Public Class CustomerProductCannotDeleteIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Cannot delete this record since it is referenced in orders.")
        End Sub
        ''' <summary>
        ''' Key with an empty Guid segment when the object is Nothing.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(CustomerProductCannotDeleteIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerProductCannotDeleteIssue).FullName)
            End If
        End Function
        ''' <summary>
        ''' Guarded against Nothing, then adds or removes by the usual rule.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CustomerProductCannotDeleteIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with a fixed message about modifying a duplicate customer.
    ''' </summary>
    <Serializable()> Public Class CustomerCannotbeSavedIssue : Inherits IssueBase

        ''' <summary>
        ''' The ByRef parameters in this class are never reassigned, so the caller's variable is
        ''' left as passed.
        ''' </summary>
        Public Sub New(ByRef BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Duplicate customer cannot be modified.")
        End Sub

        ''' <summary>
        ''' No Nothing check; the Guid read throws on a Nothing object.
        ''' </summary>
        Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerCannotbeSavedIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds a new issue and False removes the earlier one by key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New CustomerCannotbeSavedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with a fixed text for a bad begin or end date. The date comparison is done by
    ''' the caller.
    ''' </summary>
    <Serializable()> Public Class InvalidStartEndDateIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Begin or End Date.")
        End Sub

        ''' <summary>
        ''' Nothing-safe key: the Guid segment is empty when there is no object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidStartEndDateIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStartEndDateIssue).FullName)
            End If
        End Function
        ''' <summary>
        ''' Exits on Nothing before either branch runs.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidStartEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with a fixed message about schedules lying beyond the availability days.
    ''' </summary>
    <Serializable()> Public Class InvalidAvailabilityDateIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "A schedule exists beyond these availability days. Please check the schedules and update accordingly.")
        End Sub

        ''' <summary>
        ''' Same Nothing-safe key construction as the other guarded classes.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidAvailabilityDateIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAvailabilityDateIssue).FullName)
            End If
        End Function
        ''' <summary>
        ''' The Nothing guard means a missing object is silently ignored rather than raising an
        ''' exception.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)

            If BusinessObject Is Nothing Then Exit Sub
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAvailabilityDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Warning-severity issue for the SSN_FORMAT application parameter. Its message says any value
    ''' other than FULL or LAST_FOUR is treated as FULL.
    ''' </summary>
    <Serializable()> Public Class ApplicationParameterSSNFormatIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Invalid value for SSN_FORMAT application parameter. Valid values are FULL and LAST_FOUR.Any other value will be treated as FULL.")
        End Sub

        ''' <summary>
        ''' Key without a Nothing branch; one entry per object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ApplicationParameterSSNFormatIssue).FullName)

        End Function

        ''' <summary>
        ''' Adds on True and removes on False, with no guard.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ApplicationParameterSSNFormatIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue with caller-supplied text, empty field name and no response required.
    ''' </summary>
    <Serializable()> Public Class InvalidNameCredentialsIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)

        End Sub

        ''' <summary>
        ''' "Guid:FullTypeName:" key; the Guid read throws on a Nothing object.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidNameCredentialsIssue).FullName)
        End Function

        ''' <summary>
        ''' The message is used only when the issue is added.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidNameCredentialsIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Partial Public Class AnotherCommitteeExistWithSamePrirityIssue : Inherits CustomerYesNoIssueBase

        ''' <summary>
        ''' Example: Priority 5 gives "Another committee already has priority 5. Do you want to
        ''' continue?". The cast to Core.BusinessObject throws for other IBusinessObject types.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Priority As Integer)
            MyBase.New(CType(BusinessObject, Core.BusinessObject))
            Message = $"Another committee already has priority {Priority}. Do you want to continue?"
        End Sub

        ''' <summary>
        ''' Key is per object and type, not per priority, so one entry covers any clashing priority.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnotherCommitteeExistWithSamePrirityIssue).FullName)
        End Function

        ''' <summary>
        ''' intPriority is used only to build the message on the add branch.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, intPriority As Integer)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New AnotherCommitteeExistWithSamePrirityIssue(BusinessObject, intPriority))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()> Partial Public Class MarkLinkedAddressAsBadIssue : Inherits CustomerYesNoIssueBase

        ''' <summary>
        ''' Yes/No issue with the caller's text. The object must be a Core.BusinessObject for the
        ''' cast to succeed.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(CType(BusinessObject, Core.BusinessObject))
            Message = strMessage
        End Sub

        ''' <summary>
        ''' Same per-object key scheme as the other classes.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MarkLinkedAddressAsBadIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds a new issue carrying strMessage on True and removes by key on False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New MarkLinkedAddressAsBadIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class


    ''' <summary>
    ''' Error issue with a fixed message asking for numeric SSN input. The digit check is left to
    ''' the caller.
    ''' </summary>
    <Serializable()> Public Class InvalidSSNIssue : Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The value is not valid for SSN. Enter numeric values only.")
        End Sub

        ''' <summary>
        ''' Key without a Nothing branch.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSSNIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes by the usual rule, with no Nothing guard.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidSSNIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Partial Public Class DuplicateMatchFunctionActiveIssue : Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' Passes an empty string to YesNoIssue, then sets the question text after base
        ''' construction.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Message = "Another duplicate match function is active. Do you want to make this one active instead?"
        End Sub
        ''' <summary>
        ''' One key per object, so only one such question can be pending for an object at a time.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateMatchFunctionActiveIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue and False removes the earlier one by key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateMatchFunctionActiveIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error issue tied to a named field, so one object can hold several of these at once, one per
    ''' field.
    ''' </summary>
    <Serializable()> Public Class InvalidFormatIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ByVal FieldName As String, ByVal strMessage As String)
            ' FieldName goes to the base as the field argument, and severity, response flag,
            ' caption and message are set afterwards.
            MyBase.New(BusinessObject, FieldName)

            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            ' Example: FieldName "Email" gives caption "Invalid Email Format".
            Caption = "Invalid " & FieldName & " Format"
            Me.Message = strMessage
        End Sub

        ''' <summary>
        ''' Adds FieldName as a third segment, e.g. "Guid:FullTypeName:Email", so issues for
        ''' different fields do not collide.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject, FieldName As String) As String

            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidFormatIssue).FullName, FieldName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal FieldName As String, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFormatIssue(BusinessObject, FieldName, strMessage))
            Else
                ' Removal must use the same FieldName as the add, or the earlier issue stays in
                ' the collection.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, FieldName))
            End If


        End Sub
    End Class

    ' Can be raised from any business object validation by calling InvalidValueIssue.Assert
    <Serializable()> Public Class InvalidValueIssue
        Inherits IssueBase

        ''' <summary>
        ''' Same construction as InvalidFormatIssue, but with a "Value" caption: FieldName "Zip"
        ''' gives "Invalid Zip Value".
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, ByVal FieldName As String, ByVal strMessage As String)
            MyBase.New(BusinessObject, FieldName)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid " & FieldName & " Value"
            Me.Message = strMessage
        End Sub
        ''' <summary>
        ''' The key includes FieldName, so each field has its own entry for this issue type.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject, FieldName As String) As String

            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidValueIssue).FullName, FieldName)
        End Function

        ''' <summary>
        ''' Both branches take the same FieldName, so they match the key the issue was added under.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ByVal FieldName As String, ByVal strMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidValueIssue(BusinessObject, FieldName, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, FieldName))
            End If

        End Sub
    End Class

    ''' <summary>
    ''' Information-severity issue keyed by code type. The code type is also passed as the field
    ''' argument to the base.
    ''' </summary>
    <Serializable()> Public Class InvalidCodeIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ByVal CodeType As String)
            MyBase.New(BusinessObject, CodeType)

            ' ResponseRequired is not set here, so it keeps whatever the one-argument base
            ' constructor assigns.
            Severity = Core.Validation.IssueSeverityEnum.Information
            Caption = "Invalid Code Issue"

            ' Only "KeyCode", "ListCode" and "MarketCode" get a message. Any other CodeType leaves
            ' Message as the base constructor set it.
            Select Case CodeType
                Case "KeyCode"
                    Message = "Invalid Key code specified."
                Case "ListCode"
                    Message = "Invalid List code specified."
                Case "MarketCode"
                    Message = "Invalid Market code specified."
            End Select
        End Sub

        ''' <summary>
        ''' The key ends with CodeType, e.g. "Guid:FullTypeName:ListCode", giving one entry per code
        ''' type.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject, CodeType As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCodeIssue).FullName, CodeType)
        End Function

        ''' <summary>
        ''' Takes Core.BusinessObject rather than IBusinessObject. The key is computed before the
        ''' branch, so a Nothing object throws even when Expression is False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.BusinessObject, ByVal CodeType As String)
            Dim Key As String

            Key = GetKey(BusinessObject, CodeType)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCodeIssue(BusinessObject, CodeType))
            Else
                ' Checks Contains before Remove, so removal is attempted only when an entry exists
                ' under this key.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
    End Class

#End Region

End Namespace
