' Defines the validation issues that marketing record checks raise on a business object, each
' fixing its own severity, property tag and message text. Most classes pair a shared GetKey with a
' shared Assert: GetKey builds "<object Guid>:<full type name>:" with an optional property name
' appended, and Assert adds a new issue to the object's ValidationIssues when its condition is
' true and removes the issue under that key when false. Calling Assert again after the data
' changes therefore clears an issue that no longer applies. Some info classes have only GetKey, so
' they are created and looked up by calling code directly. The prospect address issue is a yes/no
' issue that carries the suggested address from an address validation response and is added only
' once per object.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MarketingInfo

#Region " CustomerProspectInvalidIssue "

  ''' <summary>
  ''' This issue is created when the marketing record customerid and prospect id issues
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class InvalidCustomerProspectID
    Inherits IssueBase


    ''' <summary>
    ''' Blank property tag and a fixed message, so the issue concerns the record as a whole rather
    ''' than one field.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Either customer id or prospect id required.", New String() {})

    End Sub

    ''' <summary>
    ''' Has no property part, so one object has at most one key for this issue, e.g.
    ''' "&lt;Guid&gt;:&lt;full type name&gt;:" with the trailing colon kept.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerProspectID).FullName)
    End Function

    ''' <summary>
    ''' True adds the issue and false removes it by GetKey, so the removal finds it only if it was
    ''' stored under that same string.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidCustomerProspectID(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

  End Class

#End Region

#Region " InvalidValueSelectedIssues "
  ''' <summary>
  ''' Raised against a single property; the property name is carried both as the issue's tag and as
  ''' the last part of its key.
  ''' </summary>
  <Serializable()> _
  Public Class InvalidPropertyValueIssue
    Inherits IssueBase

    ''' <summary>
    ''' Generic form with no property tag and a fixed message, used when no field name is known.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid property value entered.", New String() {})
    End Sub

    ''' <summary>
    ''' The tag forms the message, e.g. MessageTag "Status" gives "Invalid Status Value.".
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MessageTag As String)
      MyBase.New(BusinessObject, MessageTag, IssueSeverityEnum.Error, Nothing, False, String.Concat("Invalid ", String.Concat(MessageTag, " Value.")), New String() {})
    End Sub

    ''' <summary>
    ''' Caller supplies the full message text; the fourth base argument is left out and takes its
    ''' default from IssueBase.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , False, Message)
    End Sub

    ''' <summary>
    ''' Key without a property name, matching issues built by the one-argument constructor.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPropertyValueIssue).FullName)
    End Function
    ''' <summary>
    ''' Appends the property name, so each field of one object has its own slot, e.g.
    ''' "&lt;Guid&gt;:&lt;full type name&gt;:Status".
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidPropertyValueIssue).FullName, PropertyName)
    End Function
    ''' <summary>
    ''' Uses the tag constructor, so the message is built from PropertyName and the removal key uses
    ''' the same name.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidPropertyValueIssue(BusinessObject, PropertyName))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub
    ''' <summary>
    ''' Same add and remove rule as the overload above, but with caller text; the key ignores the
    ''' message, so the condition false clears the issue whatever text it was raised with.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidPropertyValueIssue(BusinessObject, PropertyName, Message))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub
  End Class

#End Region

#Region "Invalid List PropertyValue Issuesues"

  ''' <summary>
  ''' Raised when a chosen list is deleted, has no uploaded records or is otherwise unusable; Assert
  ''' builds a message that names the list and the reason.
  ''' </summary>
  <Serializable()> _
  Public Class InvalidListPropertyIssue
    Inherits IssueBase

    ''' <summary>
    ''' Fixed message that covers both the deleted case and the zero-records case, for callers that
    ''' give no property name.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid List added. List must have uploaded records greater than zero and shall not be a deleted list", New String() {})
    End Sub


    ''' <summary>
    ''' The message comes from Assert below, and the property name says which list check failed.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , False, Message)
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidListPropertyIssue).FullName)
    End Function
    ''' <summary>
    ''' Keyed by property name, so a deleted-list issue and a no-records issue on one object are
    ''' held and cleared apart.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidListPropertyIssue).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' The wording depends on PropertyName, so callers must pass exactly "ListDeletedFlag" or
    ''' "RecordsUploaded" to get those reasons; any other name gives the generic "is not a valid
    ''' list.".
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      If Expression Then
        ' Starts with "List " so the code and the reason can be appended, e.g. ListCode "A1" with
        ' "RecordsUploaded" gives "List A1 has no records uploaded. Please choose a different
        ' list.".
        Dim messageText As String = "List "
        If BusinessObject IsNot Nothing Then
          ' Reads the object's ListCode property and adds it with a trailing space before the
          ' reason.
          messageText = String.Concat(messageText, BusinessObject.GetPropertyValue("ListCode"), " ")
        End If
        ' The name comparison is exact and case-sensitive.
        If PropertyName = "ListDeletedFlag" Then
          messageText &= "is a deleted list. Please choose a different list."
        ElseIf PropertyName = "RecordsUploaded" Then
          messageText &= "has no records uploaded. Please choose a different list."
        Else
          messageText &= "is not a valid list."
        End If

        ' The built text is passed as the message and PropertyName as the tag, matching the key
        ' GetKey gives for removal.
        BusinessObject.ValidationIssues.Add(New InvalidListPropertyIssue(BusinessObject, PropertyName, messageText))
      Else
        ' Removes only the issue for this property, so other list issues on the object stay.
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub

  End Class
#End Region

#Region " Validation Issues "
  ''' <summary>
  ''' Raised against a named property when that value has no matching list master; the property name
  ''' is the message tag.
  ''' </summary>
  <Serializable()> _
  Public Class ListMasterDoesNotExistForDetailDefined
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid property value defined.", New String() {})
    End Sub

    ''' <summary>
    ''' Tag is put into the message, e.g. "ListId" gives "Invalid ListId defined.".
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MessageTag As String)
      MyBase.New(BusinessObject, MessageTag, IssueSeverityEnum.Error, Nothing, False, String.Concat("Invalid ", String.Concat(MessageTag, " defined.")), New String() {})
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ListMasterDoesNotExistForDetailDefined).FullName)
    End Function

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ListMasterDoesNotExistForDetailDefined).FullName, PropertyName)
    End Function

    ''' <summary>
    ''' Passes PropertyName as the message tag, so the tag and the removal key both carry the same
    ''' name.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New ListMasterDoesNotExistForDetailDefined(BusinessObject, PropertyName))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub
  End Class
#End Region

#Region " ListExpired Issue "
  ''' <summary>
  ''' Blocks changes to an expired list; there is one key per object, with no property part.
  ''' </summary>
  <Serializable()> _
  Public Class ListExpired
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "List has Expired. Changes to this list is not allowed.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ListExpired).FullName)
    End Function
    ''' <summary>
    ''' True raises the expired issue on the object; false removes it by the object-level key.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New ListExpired(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class
#End Region

#Region " Exclusion Rule Issues and Infos "

  ''' <summary>
  ''' Carries a caller-supplied message about the exclusion rules, with a fixed caption.
  ''' </summary>
  <Serializable()> _
  Public Class InvalidExclusionRulesIssue
    Inherits IssueBase

    ''' <summary>
    ''' Uses the object-only base constructor and then sets severity, response flag, caption and
    ''' message as properties.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
      MyBase.New(BusinessObject)
      Me.Severity = IssueSeverityEnum.Error
      Me.ResponseRequired = False
      Me.Caption = "Invalid Exclusion Rules Issue"
      Me.Message = strMessage
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExclusionRulesIssue).FullName)
    End Function
    ''' <summary>
    ''' One key per object, so the message from a later Assert call does not give a second issue
    ''' under another key.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
      ' With no object the call does nothing, so callers may pass Nothing without a check of their
      ' own.
      If Not (BusinessObject Is Nothing) Then
        If Expression Then
          BusinessObject.ValidationIssues.Add(New InvalidExclusionRulesIssue(BusinessObject, strMessage))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class

#End Region

#Region " Writable Source Low and High Values issue and Usage Value Exclusion Rules Issue"
  ''' <summary>
  ''' Information-level notice about Source Low and High values; it has no Assert, so calling code
  ''' creates it and removes it by GetKey.
  ''' </summary>
  <Serializable()> _
  Public Class WritableForRangeInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Source Low and High values can be set only if the MapFuctionCode is RANGE.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WritableForRangeInfo).FullName)
    End Function
  End Class

  ''' <summary>
  ''' Information-level notice about SourceData; like the range notice it has only GetKey, with one
  ''' key per object.
  ''' </summary>
  <Serializable()> _
  Public Class WritableForValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "SourceData can be set only if the MapFuctionCode is VALUE.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WritableForValueInfo).FullName)
    End Function
  End Class

  ''' <summary>
  ''' Information-level notice that the duplicate check fields were cleared because no detail
  ''' records exist; one key per object.
  ''' </summary>
  <Serializable()> _
  Public Class DuplicateCheckValidationInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Values in the duplicate check fields are cleared as there are no Details records exist.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCheckValidationInfo).FullName)
    End Function
  End Class

#End Region

#Region " Start Usage within the Exclusion Rule Set and Usage Value issue"

  ''' <summary>
  ''' Warning severity, so it is raised alongside other issues rather than as an error; the text
  ''' concerns the list source for the predefined query method.
  ''' </summary>
  <Serializable()> _
  Public Class EditableForValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "For creation method 'Predefined Query', list source can only be 'CALNENIX internal'.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EditableForValueInfo).FullName)
    End Function
    ''' <summary>
    ''' Adds the warning when true and removes it by the object-level key when false.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New EditableForValueInfo(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

#End Region

#Region " UsageLimit Issue "

  ''' <summary>
  ''' Warning for the predefined query method when the usage limit is not unlimited; one key per
  ''' object.
  ''' </summary>
  <Serializable()> _
  Public Class EditableForUsageLimitForPreDefMergeValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "For creation method 'Predefined Query', usage limit should be set 'Unlimited'.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EditableForUsageLimitForPreDefMergeValueInfo).FullName)
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New EditableForUsageLimitForPreDefMergeValueInfo(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

  ''' <summary>
  ''' Same warning for the list import method, kept as a separate type so each has its own key and
  ''' both can be present at once.
  ''' </summary>
  <Serializable()> _
  Public Class EditableForUsageLimitForCusListValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "For creation method 'List Import', usage limit should be set 'Unlimited'.", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EditableForUsageLimitForCusListValueInfo).FullName)
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New EditableForUsageLimitForCusListValueInfo(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

#End Region

#Region " Non Editable Usage Issue "
  ''' <summary>
  ''' Error raised when someone tries to change a usage field that may not be edited; keyed per
  ''' property.
  ''' </summary>
  <Serializable()> _
  Public Class NonEditableUsageValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid value entered.", New String() {})
    End Sub
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      ' Message is the property name followed by " is non editable", e.g. "UsageLimit is non
      ' editable".
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, PropertyName & " is non editable", New String() {})
    End Sub
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NonEditableUsageValueInfo).FullName)
    End Function
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(NonEditableUsageValueInfo).FullName, PropertyName)
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New NonEditableUsageValueInfo(BusinessObject, PropertyName))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub
  End Class

  ''' <summary>
  ''' Error for property changes made while the list delete flag is true; keyed per property so each
  ''' blocked field is held apart.
  ''' </summary>
  <Serializable()> _
  Public Class NonEditableWhenDeleteFlagTrueValueInfo
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid value entered.", New String() {})
    End Sub
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      ' Names the blocked property, e.g. "ListCode is non editable when list delete flag is
      ' true.".
      MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, PropertyName & " is non editable when list delete flag is true.", New String() {})
    End Sub
    ''' <summary>
    ''' Both GetKey overloads build the key from this type's name, as the issue's own key does.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NonEditableWhenDeleteFlagTrueValueInfo).FullName)
    End Function
    ''' <summary>
    ''' Adds the property name, which matches the tag the two-argument constructor gives, so Assert
    ''' can remove the issue.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(NonEditableWhenDeleteFlagTrueValueInfo).FullName, PropertyName)
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New NonEditableWhenDeleteFlagTrueValueInfo(BusinessObject, PropertyName))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
      End If
    End Sub
  End Class
#End Region

#Region " SL-3205 "

  <Serializable()>
  Partial Public Class ProspectAddressValidationIssue
    Inherits YesNoIssue

    ''' <summary>
    ''' ProspectId goes to the yes/no base constructor, and the suggested address is copied out of
    ''' the validation response.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ProspectId As String, ByVal ErrorDescr As String, ByVal PreMessage As String, ByVal Response As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse)
      MyBase.New(BusinessObject, ProspectId)
      ' The message is the caller's prefix followed by the error description, with no separator
      ' added, so any space must be in PreMessage.
      Message = PreMessage & ErrorDescr
      UserOverrideCode = ""
      ' Starts with "Yes" already selected and a blank override code, so the answer defaults to
      ' yes until the user changes it.
      UserSelectionMade = "Yes"
      SystemAddress1 = Response.SystemAddressAddress1
      SystemAddress2 = Response.SystemAddressAddress2
      SystemAddress3 = Response.SystemAddressAddress3
      SystemAddress4 = Response.SystemAddressAddress4
      SystemAddressCity = Response.SystemAddressCity
      ' The response's province value is stored as the state.
      SystemAddressState = Response.SystemAddressProvince
      SystemAddressPostalCode = Response.SystemAddressPostalCode
    End Sub

    '****** User data
    Public Property UserAddress1 As String
    ''' <summary>
    ''' Only UserOverrideCode and UserSelectionMade get values in the constructor; the user address
    ''' fields here stay Nothing until set from outside.
    ''' </summary>
    Public Property UserAddress2 As String
    Public Property UserAddress3 As String
    Public Property UserAddress4 As String
    Public Property UserAddressCity As String
    Public Property UserAddressState As String
    Public Property UserAddressPostalCode As String
    Public Property UserMakeDeliverable As String
    Public Property UserOverrideCode As String
    Public Property UserSelectionMade As String

    '****** System returned data
    Public Property SystemAddress1 As String
    ''' <summary>
    ''' Filled from the response in the constructor, except the two postal error fields below, which
    ''' are left unset there.
    ''' </summary>
    Public Property SystemAddress2 As String
    Public Property SystemAddress3 As String
    Public Property SystemAddress4 As String
    Public Property SystemAddressCity As String
    Public Property SystemAddressState As String
    Public Property SystemAddressPostalCode As String
    Public Property SystemAddressPostalErrorCode As String
    Public Property SystemAddressPostalErrorDescr As String

    ''' <summary>
    ''' Keyed per prospect, e.g. "&lt;Guid&gt;:&lt;full type name&gt;:P100" for ProspectId "P100".
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal ProspectId As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ProspectAddressValidationIssue).FullName, ProspectId)
    End Function

    ''' <summary>
    ''' Adds an address issue only when the object has none under the fixed key
    ''' "ProspectAddressValidationIssue"; otherwise the existing issue is kept as it is and the new
    ''' data is dropped.
    ''' </summary>
    Public Overloads Shared Sub Add(oBusinessObject As IBusinessObject, UniqueKey As String, ProspectId As String, errorDescr As String, preMessage As String, oResponse As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse)
      Dim oIssue As ProspectAddressValidationIssue
      Dim alreadyExists As Boolean

      ' The lookup uses the literal type name as its key, not the string from GetKey, so it checks
      ' only entries stored under that literal name.
      If oBusinessObject.ValidationIssues.Contains("ProspectAddressValidationIssue") Then
        oIssue = CType(oBusinessObject.ValidationIssues("ProspectAddressValidationIssue"), ProspectAddressValidationIssue)
        alreadyExists = True
      Else
        oIssue = New ProspectAddressValidationIssue(oBusinessObject, ProspectId, errorDescr, preMessage, oResponse)
      End If
      ' Adds only the newly built issue; an existing one is never added twice.
      If alreadyExists = False Then oBusinessObject.ValidationIssues.Add(oIssue)
    End Sub

  End Class
#End Region

#Region " SL-3703 BO Issue "
  <Serializable()> _
  Partial Public Class LyrisSegmentNameIssue
    Inherits Core.Validation.YesNoIssue

    ''' <summary>
    ''' Yes/no issue with an empty second base argument and a fixed question asking whether to keep
    ''' the segment name change.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      Message = "The Lyris segment name has changed. Do you want to keep the change?"
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(LyrisSegmentNameIssue).FullName)
    End Function

    ''' <summary>
    ''' True asks the question by adding the issue; false removes it by the object-level key.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New LyrisSegmentNameIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class
#End Region

End Namespace
