' Order subsystem validation issues, each a serializable type that a business object holds in its
' ValidationIssues collection. Most types pair a shared GetKey, which formats "<Guid>:<type full
' name>:<extra>", with a shared Assert. Assert adds a new issue when its condition is true and
' removes the entry under the GetKey key when it is false. Removal is done only by that string, so
' its parts must line up with the extra key each constructor passes to the base. Two types build
' their own response lists in the constructor and two derive from YesNoIssue; the rest are plain
' errors, warnings or messages with severity None.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Customer
Imports CALNENIX.API.Base.Inventory
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo
''' <summary>
''' Issues defined for Order Subsystem
''' </summary>
<Serializable()>
Public Class MBRRegistrationExistsForCustomerIssue
    Inherits Validation.IssueBase

    ''' <summary>
    ''' Held so the same response object can be both added to Responses and set as DefaultResponse;
    ''' it is not read anywhere else in the class.
    ''' </summary>
    Private oResponse As Validation.IssueResponse


    ''' <summary>
    ''' Product and CustomerName only shape the message and response text, and the key leaves them
    ''' out, so two different products on the same object give the same GetKey value.
    ''' </summary>
    Sub New(ByVal BusinessObject As IBusinessObject, ByVal Product As String, ByVal CustomerName As String, ByVal OrderLineNumber As Integer)
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Information
        ' For example, CustomerName "X" and Product "Gold" give "X has already registered for
        ' Gold."
        Message = CustomerName & " has already registered for " & Product & "."
        ResponseRequired = True
        ' One Yes response is offered and made the default; its text for Product "Gold" is
        ' "Activate Gold Membership.". The second argument is Nothing here, while the subscription
        ' removal issue passes Me.
        oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.Yes, Nothing, "Activate " & Product & " Membership.")
        Me.Responses.Add(oResponse)
        Me.Responses.DefaultResponse = oResponse
        Caption = "Multiple Registration Issue"
    End Sub

    ''' <summary>
    ''' Has no Nothing check, so BusinessObject must be set. This class defines no Assert of its
    ''' own, so this key is the only shared helper it offers for finding the issue.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MBRRegistrationExistsForCustomerIssue).FullName)
    End Function

End Class

<Serializable()>
Public Class IncludeCurrentPaymentInformationIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' The issue is raised with severity None, no responses and no response required. The empty
        ' extra key is why GetKey ends in a bare colon.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.None, Nothing, False, "To ensure that recurring gifts are processed successfully, please include current payment information.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IncludeCurrentPaymentInformationIssue).FullName)
    End Function

    ''' <summary>
    ''' BusinessObject is dereferenced on both branches with no Nothing check, so a Nothing object
    ''' raises NullReferenceException rather than being skipped as in the warehouse issues further
    ''' down.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New IncludeCurrentPaymentInformationIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class DuplicateCustomerIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Customer status is duplicate.")
    End Sub

    ''' <summary>
    ''' Example: "&lt;Guid&gt;:CALNENIX.API.Base.OrderInfo.DuplicateCustomerIssue:". The empty last
    ''' segment matches the "" extra key given to the base.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCustomerIssue).FullName)
    End Function

    ''' <summary>
    ''' True adds the error and false removes by the two-part key, so the same call with the
    ''' condition reset clears what an earlier true call raised.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New DuplicateCustomerIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class InsufficientInventoryInSelectedWarehouse
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' The issue is raised with severity None, an empty extra key and a fixed message.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.None, Nothing, False, "This warehouse cannot be selected – Stock Not available.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' A Nothing object still yields a key, with an empty first part:
        ' ":CALNENIX.API.Base.OrderInfo.InsufficientInventoryInSelectedWarehouse:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InsufficientInventoryInSelectedWarehouse).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InsufficientInventoryInSelectedWarehouse).FullName)
        End If
    End Function

    ''' <summary>
    ''' Unlike most Assert methods here, a Nothing object makes this a no-op instead of throwing. As
    ''' a result, the Nothing branch of GetKey is never reached from this method.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InsufficientInventoryInSelectedWarehouse(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub

End Class

<Serializable()>
<ValidationIssueAttribute(Subsystem:="ORD", Message:="Order is already shipped. Do you want to continue?")>
Partial Public Class ChangeWarehouseIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    ''' <summary>
    ''' This constructor sets no message itself and passes String.Empty as the extra key, matching
    ''' the empty last segment of GetKey. The only message text shown for this type is in the
    ''' ValidationIssueAttribute above the class.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
    End Sub

    ''' <summary>
    ''' Same Nothing-tolerant shape as the stock issue: a Nothing object yields
    ''' ":CALNENIX.API.Base.OrderInfo.ChangeWarehouseIssue:".
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(ChangeWarehouseIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeWarehouseIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' Guarded the same way as the stock issue. A Nothing object is ignored, true adds a new issue,
    ''' and false removes by the object's key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New ChangeWarehouseIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub

End Class

<Serializable()>
Public Class InvalidAgencyAmountEnteredIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Uses the one-argument base constructor and sets severity, caption and message
        ' afterwards, instead of the six-argument overload most classes here call.
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "Invalid Agency Amount issue"
        Me.Message = "Agency Discount cannot be greater than the current Unit Price"
    End Sub

    ''' <summary>
    ''' The extra segment is empty and there is no Nothing check. The class has no Assert, so this
    ''' key is its only shared helper.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyAmountEnteredIssue).FullName)
    End Function
End Class

<Serializable()>
Public Class ShippingCodeExistsIssue
    Inherits Validation.IssueBase

    ''' <summary>
    ''' Country and ShipVia appear only in the message. For example, "US" and "AIR" give "Shipping
    ''' Code already exists for Country: US and ShipVia: AIR". They are not part of the key.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal pCountry As String, ByVal pShipVia As String)
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "Shipping Code Exists Issue"
        Me.Message = "Shipping Code already exists for Country: " & pCountry & " and ShipVia: " & pShipVia
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ShippingCodeExistsIssue).FullName)
    End Function
    ''' <summary>
    ''' The country and ship-via arguments are used only when adding. Removal ignores them because
    ''' the key has no such parts, and BusinessObject must not be Nothing on either branch.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal pCountry As String, ByVal pShipVia As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New ShippingCodeExistsIssue(BusinessObject, pCountry, pShipVia))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


<Serializable()>
Public Class PreShippedCodeExistsIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Set up like the agency issue: severity, response flag, caption and message are assigned
        ' after the one-argument base call.
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "PreShipped Code Exists Issue"
        Me.Message = "The Order Line has been invoiced as Preshipped. The warehouse can not be changed to a warehouse that is not Point of Sale."
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PreShippedCodeExistsIssue).FullName)
    End Function
    ''' <summary>
    ''' A plain add-or-remove toggle keyed only by the object. It has no Nothing guard, so a Nothing
    ''' object throws on either branch.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New PreShippedCodeExistsIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


<Serializable()>
Public Class OrderAlreadyRenewedForOptingOutIssue
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Error severity with no response required, so no responses are built here, unlike the two
        ' issues in this file that fill their own Responses.
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Caption = "Member Subscription Benefit Opt Out Issue"
        Me.Message = "The Membership Subscription associated with this order you are opting out has already been renewed. "
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderAlreadyRenewedForOptingOutIssue).FullName)
    End Function

    ''' <summary>
    ''' The order of steps is the same as in the exchange-rate issue: add, then drop the entry again
    ''' if it already reports Responded. Clearing differs because it checks Contains first.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            Dim sKey = GetKey(BusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New OrderAlreadyRenewedForOptingOutIssue(BusinessObject))
                ' Responded is read from whatever entry the collection holds under sKey after Add.
                ' If that entry has already been answered, it is removed straight away.
                If BusinessObject.ValidationIssues.Item(sKey).Responded Then
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            Else
                ' The Contains check guards Remove, so clearing when no issue was raised never
                ' calls Remove with an absent key.
                If BusinessObject.ValidationIssues.Contains(sKey) Then
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If
        End If
    End Sub
End Class


<Serializable()>
Public Class SubscriptionBenfitRemovalInformation
    Inherits Validation.IssueBase

    ''' <summary>
    ''' Reused for both responses. It first holds Yes, which becomes the default, and is then
    ''' overwritten with No, so only Responses keeps both.
    ''' </summary>
    Private _oResponse As Validation.IssueResponse
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject)
        Me.Severity = Validation.IssueSeverityEnum.Information
        Me.ResponseRequired = True
        Me.Caption = "Remove Member Subscription Benefit"
        Me.Message = "Note: To permanently discontinue receiving the member-benefit subscription, you should opt-out of the subscription.  Deleting the member-benefit subscription will not prevent the renewal process from adding back the member-benefit subscription. To continue deleting the member-benefit subscription, click OK.  Otherwise, click Cancel."
        ' Both responses pass Me as their second argument, whereas the registration issue passes
        ' Nothing. Yes is added first and set as DefaultResponse before No is built.
        _oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, Me, "Remove member subscription benefit.")
        Me.Responses.Add(_oResponse)
        Me.Responses.DefaultResponse = _oResponse
        _oResponse = New Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, Me, "Do not remove member subscription benefit.")
        Me.Responses.Add(_oResponse)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(SubscriptionBenfitRemovalInformation).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SubscriptionBenfitRemovalInformation).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' GetKey runs before the Nothing check without harm, because GetKey has its own Nothing
        ' branch, giving ":CALNENIX.API.Base.OrderInfo.SubscriptionBenfitRemovalInformation:".
        Dim sKey = GetKey(BusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression = True Then
                ' Unlike the opt-out issue, a new issue is added without checking Responded
                ' afterwards. Clearing is again guarded by Contains.
                BusinessObject.ValidationIssues.Add(New SubscriptionBenfitRemovalInformation(BusinessObject))
            Else
                If BusinessObject.ValidationIssues.Contains(sKey) Then
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If
        End If
    End Sub
End Class


<Serializable()>
Public Class GenericWarningForWeb
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <param name="AdditionalKey">Additional key to uniquify the issue, that is besides the Businessobject.Guid, IssueType.FullNm</param>
    ''' <param name="Message">Text displayed to the users</param>
    Public Sub New(BusinessObject As IBusinessObject, AdditionalKey As String,
                        Message As String)
        ' AdditionalKey goes to the base as the extra key, and the type fixes severity to Warning
        ' with no responses.
        MyBase.New(BusinessObject, AdditionalKey, Validation.IssueSeverityEnum.Warning, Nothing, False, Message)
    End Sub

    ''' <summary>
    ''' Used to define the generic warning
    ''' </summary>
    ''' <param name="Assert">True/False to denote whether issuse needs to be added/removed to the businessobject </param>
    ''' <param name="BusinessObject">Bo for which issue will be added/removed</param>
    ''' <param name="AdditionalKey">Additional key to get uniquify the issue, that is besides the Businessobject.Guid, IssueType.FullNm</param>
    ''' <param name="Message">Text displayed to the users</param>
    ''' <param name="Key">Key of the to be removed, required when issue is not resolved, usually [BO.Guid:GetKey()]</param>
    Public Shared Sub Assert(ByVal Assert As Boolean, ByVal BusinessObject As IBusinessObject,
                        AdditionalKey As String, ByVal Message As String, ByVal Key As String)
        ' The parameter Assert shadows the method's own name inside the body. The class has no
        ' GetKey, so clearing relies on the caller's Key, and a false condition with Key Nothing
        ' or empty leaves the collection untouched.
        If Assert Then
            BusinessObject.ValidationIssues.Add(New GenericWarningForWeb(BusinessObject, AdditionalKey, Message))
        ElseIf Not String.IsNullOrEmpty(Key) Then
            BusinessObject.ValidationIssues.Remove(Key)
        End If
    End Sub

End Class

<Serializable()>
Public Class GenericWarning
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <remarks> This message seems to be common and so promoting
    ''' it to common level strcture, Error and Warning generic classes.
    ''' </remarks>
    Public Sub New(BusinessObject As IBusinessObject,
                        Message As String)
        ' The extra key is always String.Empty, so every generic warning on one object shares a
        ' single GetKey value whatever its message says.
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Warning, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(GenericWarning).FullName)
    End Function

    ''' <summary>
    ''' Takes no condition. In this order, it adds a new warning and then removes the entry under
    ''' this type's key for the same object.
    ''' </summary>
    Public Shared Sub Assert(ByVal BusinessObject As IBusinessObject,
                        ByVal Message As String)
        BusinessObject.ValidationIssues.Add(New GenericWarning(BusinessObject, Message))
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
    End Sub

End Class

<Serializable()>
Partial Public Class GenericQuestion
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal AdditionalKey As String, ByVal Message As String)
        ' AdditionalKey is the YesNoIssue extra key and the message is assigned afterwards, so
        ' questions on one object differ in key only by AdditionalKey.
        MyBase.New(BusinessObject, AdditionalKey)
        Me.Message = Message
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal AdditionalKey As String) As String
        ' Example: AdditionalKey "Q1" gives "<Guid>:CALNENIX.API.Base.OrderInfo.GenericQuestion:Q1".
        ' Clearing needs the same AdditionalKey that raised the question.
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(GenericQuestion).FullName, AdditionalKey)
    End Function

    ''' <summary>
    ''' The parameter Assert shadows the method name. On false, Message is ignored and only
    ''' BusinessObject and AdditionalKey form the key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Assert As Boolean, ByVal BusinessObject As IBusinessObject, ByVal AdditionalKey As String, ByVal Message As String)
        If Assert Then
            BusinessObject.ValidationIssues.Add(New GenericQuestion(BusinessObject, AdditionalKey, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, AdditionalKey))
        End If
    End Sub

End Class

<Serializable()>
Public Class GenericError
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <param name="AdditionalKey">Additional key to uniquify the issue, that is besides the Businessobject.Guid, IssueType.FullNm</param>
    ''' <param name="Message">Text displayed to the users</param>
    Public Sub New(BusinessObject As IBusinessObject, AdditionalKey As String,
                        Message As String)
        ' Unlike the other types, BusinessObject may be Nothing here, because Assert passes
        ' Nothing when its argument is not an IBusinessObject.
        MyBase.New(BusinessObject, AdditionalKey, Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    ''' <summary>
    ''' This takes Object. An IBusinessObject gets a three-part key with its Guid, read late-bound.
    ''' Anything else gets an empty Guid part, as an issue built with no object does, e.g.
    ''' AdditionalKey "X" gives ":CALNENIX.API.Base.OrderInfo.GenericError:X".
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As Object, ByVal AdditionalKey As String) As String
        ' A TypeOf...Is test is False for Nothing, so a Nothing argument also takes the else
        ' branch and gets the empty Guid part.
        If TypeOf (BusinessObject) Is IBusinessObject Then
            ' BusinessObject is declared Object, so .Guid is resolved late-bound at run time,
            ' which compiles only with Option Strict Off.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(GenericError).FullName, AdditionalKey)
        Else
            Return String.Format(":{0}:{1}", GetType(GenericError).FullName, AdditionalKey)
        End If
    End Function

    ''' <summary>
    ''' Used to define the generic error
    ''' </summary>
    ''' <param name="Assert">True/False to denote whether issuse needs to be added/removed to the businessobject </param>
    ''' <param name="BusinessObject">Bo for which issue will be added/removed</param>
    ''' <param name="AdditionalKey">Additional key to get uniquify the issue, that is besides the Businessobject.Guid, IssueType.FullNm</param>
    ''' <param name="Message">Text displayed to the users</param>
    Public Shared Sub Assert(ByVal Assert As Boolean, ByVal BusinessObject As Object,
                             ByVal AdditionalKey As String, ByVal Message As String)
        If Assert Then
            ' The type test decides only what the new issue is built with. ValidationIssues is
            ' still read late-bound from the argument on every branch, so the argument must expose
            ' that member at run time.
            If TypeOf (BusinessObject) Is IBusinessObject Then
                BusinessObject.ValidationIssues.Add(New GenericError(BusinessObject, AdditionalKey, Message))
            Else
                BusinessObject.ValidationIssues.Add(New GenericError(Nothing, AdditionalKey, Message))
            End If
        Else
            ' Removal goes through GetKey with the same Object argument. An IBusinessObject is
            ' matched by its Guid form, and anything else by
            ' ":CALNENIX.API.Base.OrderInfo.GenericError:<AdditionalKey>".
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, AdditionalKey))
        End If
    End Sub

End Class

<Serializable()>
Public Class InvalidShipDateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' The empty extra key makes GetKey give
        ' "<Guid>:CALNENIX.API.Base.OrderInfo.InvalidShipDateIssue:".
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Ship Date Cannot be less than Invoice Date/Order Date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidShipDateIssue).FullName)
    End Function

    ''' <summary>
    ''' True raises the ship-date error and false clears it. BusinessObject must not be Nothing on
    ''' either branch.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidShipDateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class NegativeShipAmountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' Fixed message with Error severity. Negative amounts on one object all share the single
        ' object-level key.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Ship amount cannot be negative.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NegativeShipAmountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New NegativeShipAmountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class NegativeLineAmountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, Message As String)
        ' The caller supplies the message text, but the key leaves it out, so two calls with
        ' different messages share one key.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NegativeLineAmountIssue).FullName)
    End Function

    ''' <summary>
    ''' Message is read only when adding. False removes by the object-only key whatever text was
    ''' raised.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Message As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New NegativeLineAmountIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class InvalidDiscountAccountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' Fixed message, empty extra key and Error severity, matching the two-part key GetKey
        ' builds.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Discount Account.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDiscountAccountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidDiscountAccountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class InvalidDeferredDiscountAccountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' Same shape as the discount-account issue, but its own type name gives it a separate key,
        ' so the two errors are raised and cleared independently.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Deferred Discount Account.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDeferredDiscountAccountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidDeferredDiscountAccountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class InValidAccountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' The type name's capital V is part of FullName and therefore part of the key GetKey
        ' builds.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Account.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidAccountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InValidAccountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class


<Serializable()>
Public Class InvalidReturnQuantityIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject)
        ' Fixed message with Error severity, keyed per object only, so several bad return
        ' quantities on one object share the same key.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid return quantity entered.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidReturnQuantityIssue).FullName)
    End Function

    ''' <summary>
    ''' True adds the return-quantity error and false clears it by the object key. There is no
    ''' Nothing guard.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidReturnQuantityIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class OrderSalesTaxMasterAlreadyExistsIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, Message As String)
        ' The message is caller-supplied and is not part of the key.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderSalesTaxMasterAlreadyExistsIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Message As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New OrderSalesTaxMasterAlreadyExistsIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class AmountCannotBeZeroOrNegativeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, Message As String)
        ' The caller chooses the text, for instance for zero versus negative amounts, but both
        ' cases map to the same key.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountCannotBeZeroOrNegativeIssue).FullName)
    End Function

    ''' <summary>
    ''' Message is ignored on the false branch. Removal uses only the object's Guid and this type's
    ''' full name.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Message As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New AmountCannotBeZeroOrNegativeIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
<Serializable()>
Public Class AutoPaymethodInformationValidationIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As IBusinessObject, Message As String)
        ' Caller-supplied message with Error severity, keyed per object with an empty extra
        ' segment.
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AutoPaymethodInformationValidationIssue).FullName)
    End Function

    ''' <summary>
    ''' Raising again with new text and clearing both use the same two-part key, because the message
    ''' is not part of it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Message As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New AutoPaymethodInformationValidationIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Public Class ZeroPriceProductAmountIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    ''' <summary>
    ''' The same caller-message, object-only key pattern as the other amount issues above.
    ''' </summary>
    Public Sub New(BusinessObject As IBusinessObject, Message As String)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ZeroPriceProductAmountIssue).FullName)
    End Function

    ''' <summary>
    ''' Last toggle in the file. True adds a new zero-price error and false removes by the object
    ''' key; BusinessObject must not be Nothing.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Message As String)
        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New ZeroPriceProductAmountIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
