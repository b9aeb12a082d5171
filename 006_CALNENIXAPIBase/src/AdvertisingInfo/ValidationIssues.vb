' Defines the advertising validation issues. Confirmation questions are built on YesNoIssue, and
' error or information issues on IssueBase; each one is attached to a single business object.
' Every type pairs a constructor that fixes or accepts the message with a Shared GetKey and a
' Shared Assert. GetKey builds "Guid:type full name:", and InactiveCustomerIssue adds a property
' name after the last colon. Assert adds a fresh issue to the object's ValidationIssues when
' Expression is True and removes by that key when it is False. So a later Assert(False) on the
' same object clears what an earlier Assert(True) added.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo

    <Serializable()>
    Partial Public Class ConfirmFrequencyRuleCodeChangeIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no confirmation raised on a frequency rule code change. The base constructor
        ''' receives an empty string and the question is assigned to Message afterwards, so every
        ''' instance carries the same fixed text.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to change the frequency rule code?"
        End Sub

        ''' <summary>
        ''' The key is the object's Guid, then this type's full name, then a trailing colon, for
        ''' example
        ''' "&lt;guid&gt;:CALNENIX.API.Base.AdvertisingInfo.ConfirmFrequencyRuleCodeChangeIssue:". It
        ''' has no property part, so one object has a single key for this issue type, and
        ''' Assert(False) removes by exactly this key.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmFrequencyRuleCodeChangeIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds or removes the issue to the ValidationInfo collection of the specified business object
        ''' based on the logical expression that is to evaluated.
        ''' <para>
        ''' If the <paramref name="Expression">Expression</paramref> evaluates to <b>True</b> then the issue will be
        ''' created and added to the <paramref name="BusinessObject">Business Object</paramref> ValidationInfo collection.
        ''' If the <paramref name="Expression">Expression</paramref> evaluates to <b>False</b> then the issue will
        ''' be removed from the <paramref name="BusinessObject">Business Object</paramref> ValidationInfo collection.
        ''' </para>
        ''' <example>
        ''' This example illustrates how this method is used to ensure that all changes to a <see cref="F:CALNENIX.Enumerations.EntityStatus.Active">Active</see> Customer include an
        ''' associated <see cref="T:CALNENIX.API.Base.CustomerInfo.CustomerActivityLog">CustomerActivityLog</see>:
        ''' <code>
        ''' Namespace CALNENIX.API.Customization.CustomerInfo
        '''     Public Class CustomersPlus
        '''         Inherits CALNENIX.API.Base.CustomerInfo.Customers
        ''' 
        '''         Protected Overrides Function Validate() As Boolean
        '''             MyBase.Validate()
        ''' 
        '''             '==========================================================
        '''             ' We can simply call the assert method and pass it an
        '''             ' expression to evaluate.
        '''             ' 
        '''             ' If the expression is TRUE then false is passed to the
        '''             ' assert method which results in removing the ValidationInfo.
        '''             ' 
        '''             ' If the expression is FALSE then TRUE is passed to the
        '''             ' assert method which results in adding the ValidationInfo.
        '''             '==========================================================
        '''             CustomerStatusIssue.Assert(Me(0).Status = CALNENIX.Enumerations.EntityStatus.Active, Me(0))
        ''' 
        '''         End Function  'Validate
        ''' 
        '''     End Class  'CustomersPlus
        ''' End Namespace
        ''' </code>
        ''' </example>
        ''' </summary>
        ''' <param name="Expression">The logical expression that will be evaluated.</param>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' Each True call constructs a new issue instance. Whether a second add for the same
            ' object replaces or duplicates an existing one is decided by ValidationIssues.Add,
            ' not here.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmFrequencyRuleCodeChangeIssue(BusinessObject))
            Else
                ' Removal goes by key string rather than by instance, so it clears the issue no
                ' matter which earlier Assert call created it.
                BusinessObject.ValidationIssues.Remove(ConfirmFrequencyRuleCodeChangeIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class  'ConfirmFrequencyRuleCodeChangeIssue

    ''' <summary>
    ''' Error-severity issue with a fixed message. Unlike the YesNoIssue types, severity and message
    ''' go straight into the IssueBase constructor instead of being set afterwards.
    ''' </summary>
    <Serializable()>
    Public Class InvalidContractBillAddressIssue
        Inherits IssueBase

        ''' <summary>
        ''' Shadows hides any same-named base member, so calls written as
        ''' InvalidContractBillAddressIssue.GetKey bind here. The type's full name inside the key
        ''' keeps this issue apart from other issue types on the same object, for example
        ''' InvalidMediaIssue.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidContractBillAddressIssue).FullName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The second argument, which InactiveCustomerIssue fills with a property name, is
            ' empty here, matching a key that has no property part.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Contract Bill Address Id.")
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidContractBillAddressIssue(BusinessObject))
            Else
                ' No Contains check precedes this Remove. Calling Assert(False) when the issue was
                ' never added therefore leaves the outcome to ValidationIssues.Remove for an
                ' absent key; InactiveCustomerIssue checks first instead.
                BusinessObject.ValidationIssues.Remove(InvalidContractBillAddressIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class


    <Serializable()>
    Partial Public Class InactiveAdvertisingAgencyCustomerIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question for an inactive agency, with the same shape as the other YesNoIssue
        ''' types: a fixed question set after the base constructor runs, and a key without a
        ''' property part.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "The agency is inactive. Do you want to activate it?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveAdvertisingAgencyCustomerIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InactiveAdvertisingAgencyCustomerIssue(BusinessObject))
            Else
                ' Clears the question by key, so once the caller's condition turns False the
                ' prompt disappears from the object.
                BusinessObject.ValidationIssues.Remove(InactiveAdvertisingAgencyCustomerIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class NotPrimaryAdvertisingAgencyIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question raised when the chosen agency is not the advertiser's primary one. The
        ''' wording is fixed, so callers cannot tailor it per object.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "The agency is not the advertiser's primary agency. Do you want to make it the primary agency?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotPrimaryAdvertisingAgencyIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                ' Assert only receives the outcome of the check; deciding whether the agency is
                ' primary is left to the caller.
                BusinessObject.ValidationIssues.Add(New NotPrimaryAdvertisingAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(NotPrimaryAdvertisingAgencyIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class ChangeUninvoicedOrderLinesAgencyIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question about carrying an agency change to the contract's uninvoiced order
        ''' lines. It has its own type and key, so it is added and cleared independently of the
        ''' other agency questions.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to change the agency on this contract's uninvoiced order lines?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeUninvoicedOrderLinesAgencyIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ChangeUninvoicedOrderLinesAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ChangeUninvoicedOrderLinesAgencyIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class


    <Serializable()>
    Partial Public Class CancelContractIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question before cancelling a contract together with its uninvoiced, unfulfilled
        ''' order lines. The fixed message is the only text the user sees.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to cancel the contract and its uninvoiced, unfulfilled order lines?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CancelContractIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                ' A True expression raises the cancel confirmation. The caller decides when
                ' cancelling applies and passes only the boolean.
                BusinessObject.ValidationIssues.Add(New CancelContractIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(CancelContractIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    ''' <summary>
    ''' Error for more than one contact flagged as primary. Assert takes only a boolean, so counting
    ''' the flagged contacts is the caller's job, e.g. two flagged contacts → caller passes True →
    ''' issue added.
    ''' </summary>
    <Serializable()>
    Public Class InvalidPrimaryContactFlagIssue
        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPrimaryContactFlagIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The severity is written as Validation.IssueSeverityEnum.Error, which names the same
            ' enum as the unqualified IssueSeverityEnum used elsewhere in this file.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Only one contact can have Primary Contact checked.")
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPrimaryContactFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidPrimaryContactFlagIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert
    End Class

    ''' <summary>
    ''' Error raised when inactive media is added to a contract. It has a fixed message and an
    ''' object-level key, so at most one key slot exists per object for it.
    ''' </summary>
    <Serializable()>
    Public Class InActiveMediaIssue
        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InActiveMediaIssue).FullName)
        End Function
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "The Advertising media to be added to the contract must be active.")
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InActiveMediaIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InActiveMediaIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert
    End Class

    ''' <summary>
    ''' Error whose message text comes from the caller, so one type can describe different sales-rep
    ''' customer id problems.
    ''' </summary>
    <Serializable()>
    Public Class InvalidOrderSalesRepCustomerIdIssue
        Inherits IssueBase

        ''' <summary>
        ''' The key ignores the message. Assert(True, obj, "A") followed by Assert(False, obj, "")
        ''' therefore targets the same key, and the False call's message is never used.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderSalesRepCustomerIdIssue).FullName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' Message is only used on the True branch, where it is handed to the new issue.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOrderSalesRepCustomerIdIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidOrderSalesRepCustomerIdIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert
    End Class

    ''' <summary>
    ''' Caller-worded error about the begin date. It is a separate type from InvalidEndDateIssue, so
    ''' their keys differ and both can be present on one object at the same time.
    ''' </summary>
    <Serializable()>
    Public Class InvalidBeginDateIssue

        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBeginDateIssue).FullName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' The caller's message becomes the issue text with Error severity; the property slot
            ' stays empty.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBeginDateIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidBeginDateIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    ''' <summary>
    ''' Caller-worded error about the end date, keyed apart from the begin-date issue by its type's
    ''' full name.
    ''' </summary>
    <Serializable()>
    Public Class InvalidEndDateIssue
        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateIssue).FullName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' Only the True branch builds an issue, so the message passed with a False call has no
            ' effect.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEndDateIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidEndDateIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class DeleteAdvertisingRelationshipsIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question before deleting a customer's advertising relationships. Its fixed
        ''' question is set after the base constructor, as in the other confirmation types.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to delete the customer's advertising relationships?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteAdvertisingRelationshipsIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteAdvertisingRelationshipsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(DeleteAdvertisingRelationshipsIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class ConfirmUpdateContractForPrimaryAgencyIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question about replacing the agency on current contracts. It is one of three
        ''' separate replace-agency types (with the order master and insertion order ones), each
        ''' with its own key, so each question is asked and cleared on its own.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Replace the agency on the current contracts?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmUpdateContractForPrimaryAgencyIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmUpdateContractForPrimaryAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ConfirmUpdateContractForPrimaryAgencyIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class


    <Serializable()>
    Partial Public Class ConfirmUpdateOrderMasterForPrimaryAgencyIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question about replacing the agency on uninvoiced orders. Its key differs from
        ''' the contract and insertion-order variants only by type name.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Replace the agency on uninvoiced orders?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmUpdateOrderMasterForPrimaryAgencyIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmUpdateOrderMasterForPrimaryAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ConfirmUpdateOrderMasterForPrimaryAgencyIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class ConfirmUpdateUninvoicedInsertionOrderIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question about replacing the agency on uninvoiced insertion orders. The fixed
        ''' question is set after the base constructor runs.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Replace the agency on the uninvoiced insertion orders?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmUpdateUninvoicedInsertionOrderIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmUpdateUninvoicedInsertionOrderIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ConfirmUpdateUninvoicedInsertionOrderIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    ''' <summary>
    ''' Error for an invalid media code. The message is fixed and the key has no property part,
    ''' matching the other object-level issues.
    ''' </summary>
    <Serializable()>
    Public Class InvalidMediaIssue
        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMediaIssue).FullName)
        End Function


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Media code defined.")
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMediaIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidMediaIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert
    End Class

    ''' <summary>
    ''' The only IssueBase type here created with Information severity instead of Error, so it
    ''' carries a notice about the percent fee flags rather than an error.
    ''' </summary>
    <Serializable()>
    Public Class IncludeInPercentFeeFlagIssue
        Inherits IssueBase

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IncludeInPercentFeeFlagIssue).FullName)
        End Function


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Whether all rate codes lack the Percent Fee flag is judged by the caller; this
            ' constructor only fixes severity and text.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Information, Nothing, False, "Include in Percent Fee Flag can be checked if Percent Fee flag for all rate codes is not checked.")
        End Sub

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New IncludeInPercentFeeFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(IncludeInPercentFeeFlagIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert
    End Class

    ''' <summary>
    ''' Error tied to a named property. Both the key and the issue carry that name, so one object
    ''' can hold a separate inactive-customer issue per property.
    ''' </summary>
    <Serializable()>
    Public Class InactiveCustomerIssue
        Inherits IssueBase

        ''' <summary>
        ''' Example: for property name "X" the key is
        ''' "&lt;guid&gt;:CALNENIX.API.Base.AdvertisingInfo.InactiveCustomerIssue:X". An empty
        ''' property name gives the same shape as the other keys in this file.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String

            ' Calls with "A" and then "B" give two different keys, so clearing one property's
            ' issue leaves the other in place.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InactiveCustomerIssue).FullName, PropertyName)
        End Function

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            ' PropertyName fills the second base argument, the slot the other IssueBase types
            ' leave empty.
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' The BusinessObject parameter is typed as the BusinessObject class rather than
        ''' IBusinessObject, unlike every other Assert in this file.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InactiveCustomerIssue(BusinessObject, PropertyName, Message))
            Else
                ' The key must be built with the same PropertyName that was passed on the True
                ' call, or the issue added then is not found.
                Dim k As String = GetKey(BusinessObject, PropertyName)
                ' Checking Contains first means Remove runs only when the key is present, so
                ' Assert(False) on an object without this issue does nothing.
                If BusinessObject.ValidationIssues.Contains(k) Then BusinessObject.ValidationIssues.Remove(k)
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class ConfirmCreateRelationshipForOldPrimaryAgencyIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Yes/no question about creating a relationship with the previous primary agency. The
        ''' fixed text is set after the base constructor.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to create a relationship with the previous primary agency?"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmCreateRelationshipForOldPrimaryAgencyIssue).FullName)
        End Function

        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmCreateRelationshipForOldPrimaryAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ConfirmCreateRelationshipForOldPrimaryAgencyIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

    <Serializable()>
    Partial Public Class ConfirmChangeOnPricingRelatedToProductIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Unlike the other confirmation types, the question text comes from the caller and is
        ''' assigned to Message after the base constructor receives an empty string.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = Message
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmChangeOnPricingRelatedToProductIssue).FullName)
        End Function

        ''' <summary>
        ''' strMsg is used only when Expression is True. The False branch removes by object key
        ''' alone, whatever text the issue was raised with.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMsg As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ConfirmChangeOnPricingRelatedToProductIssue(BusinessObject, strMsg))
            Else
                BusinessObject.ValidationIssues.Remove(ConfirmChangeOnPricingRelatedToProductIssue.GetKey(BusinessObject))
            End If
        End Sub  'Assert

    End Class

End Namespace
