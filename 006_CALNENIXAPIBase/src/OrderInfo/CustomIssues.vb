' Defines the validation issues raised against order lines and other business objects: invalid
' codes and accounts, bad dates, payment-schedule conflicts, currency locks and two yes/no
' confirmations. Each class inherits IssueBase and sets its severity, caption and message in the
' constructor. A shared GetKey builds a string from the object's Guid and the class's full type
' name. A shared Assert adds a new issue when its condition is True and removes the entry under
' that key when it is False, so calling Assert again with the current condition keeps the issue in
' step with the object. The informational issues also drop their entry straight after adding if it
' reports Responded, while the two question issues attach YES and NO responses with YES as the
' default.
Imports CALNENIX.API.Core

Namespace OrderInfo

    ''' <summary>
    ''' Question-severity issue that needs an answer and carries a YES response (the default) and a
    ''' NO response; when raised for an order detail it is tied to that line through Reference.
    ''' </summary>
    <Serializable()> Public Class RecalculateAssociateProductConfirmationIssue

        Inherits Validation.IssueBase

        ''' <summary>
        ''' Working variable for building the two responses; once the constructor finishes it holds
        ''' the NO response, not the default one.
        ''' </summary>
        Private _IssueResponse As Validation.IssueResponse

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            ' The base constructor runs first, so the severity, caption and message set below
            ' replace whatever it assigned.
            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Question
            ' Requiring a response fits the Question severity above and is why the two responses
            ' are attached further down.
            ResponseRequired = True
            Caption = "Recalculate Associate dues confirmation issue"
            Message = "The Membership is Active, the change you are about to make can result in recalculation of associate dues. Do you want to recalculate dues?"
            If TypeOf (BusinessObject) Is CALNENIX.API.OrderInfo.IOrderDetail Then
                Reference = CType(BusinessObject, CALNENIX.API.OrderInfo.IOrderDetail).OrderLineNumber
            End If

            ' The response is created with Nothing as its second argument, whereas
            ' ConfirmScheduleDeleteIssue passes the issue itself in that position.
            _IssueResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.YES, Nothing, "Yes - Recalculate Associate Class products dues")
            Me.Responses.Add(_IssueResponse)
            ' The default is set after the Add, so it points at a response that is already in the
            ' collection.
            Me.Responses.DefaultResponse = _IssueResponse

            ' Reusing the field only changes what the field refers to; the YES response stays in
            ' Responses and stays the default.
            _IssueResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.NO, Nothing, "No - Do not recalculate dues")
            Me.Responses.Add(_IssueResponse)

        End Sub

        ''' <summary>
        ''' Unlike the other GetKey functions in this file, this one checks for Nothing instead of
        ''' reading Guid straight away.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            If BusinessObject IsNot Nothing Then
                ' Key is the object Guid, the full type name and a trailing colon, e.g.
                ' "<guid>:CALNENIX.API.Base.OrderInfo.RecalculateAssociateProductConfirmationIssue:".
                ' Assert removes by this exact string, so the format must stay in step with the
                ' key the issue is stored under.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RecalculateAssociateProductConfirmationIssue).FullName)
            Else
                ' Assert checks for Nothing before it calls GetKey, so it never receives this
                ' empty key.
                Return String.Empty
            End If

        End Function

        ''' <summary>
        ''' With Expression True a fresh issue is added, and with False the keyed entry is removed;
        ''' a Nothing BusinessObject makes the call do nothing in either case.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                If Expression Then
                    ' A new instance, with newly built YES and NO responses, is created on every
                    ' True assert.
                    BusinessObject.ValidationIssues.Add(New RecalculateAssociateProductConfirmationIssue(BusinessObject))
                Else
                    ' Clearing works by key alone, so it removes whichever entry of this type is
                    ' stored for the object, whatever its state.
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If

            End If

        End Sub

    End Class

    ''' <summary>
    ''' Error-level issue with a fixed message and no responses; its key and assert rules match the
    ''' sibling classes below.
    ''' </summary>
    <Serializable()> Public Class InvalidDebitAccountIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Arguments are positional: the object, an empty string, the severity, Nothing, False
            ' and the message text. The simple issues that follow use the same shape and change
            ' only the severity and the text.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Debit Account specified.")
        End Sub

        ''' <summary>
        ''' Gives "&lt;Guid&gt;:&lt;full type name&gt;:", which differs for each object and for each
        ''' issue class, so removing this issue leaves other issue types on the same object alone.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDebitAccountIssue).FullName)
        End Function

        ''' <summary>
        ''' There is no Nothing check here, so the caller must pass a real object; both branches
        ''' read ValidationIssues from it directly.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDebitAccountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Credit-side counterpart of the debit account issue, with the same Error severity, key shape
    ''' and assert behaviour.
    ''' </summary>
    <Serializable()> Public Class InvalidCreditAccountIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Credit Account specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' FullName includes the namespace, so the key stays distinct from any class with the
            ' same short name elsewhere.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCreditAccountIssue).FullName)
        End Function

        ''' <summary>
        ''' Assert(True, obj) followed by Assert(False, obj) adds and then removes the issue under
        ''' the same Guid-based key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCreditAccountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Error raised when the order number given for the gift being matched is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidGiftBeingMatchedIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Gift Being Matched Order Number specified.")
        End Sub

        ''' <summary>
        ''' The key depends only on the object and this type, so a repeat True assert targets the
        ''' same key rather than a per-order-number one.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGiftBeingMatchedIssue).FullName)
        End Function

        ''' <summary>
        ''' BusinessObject must not be Nothing; this Assert has no guard.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidGiftBeingMatchedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error for an order number given as the matching gift that is not accepted; it is the reverse
    ''' side of the previous class.
    ''' </summary>
    <Serializable()> Public Class InvalidMatchingGiftIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Matching Gift Order Number specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMatchingGiftIssue).FullName)
        End Function

        ''' <summary>
        ''' Clearing uses GetKey, so the False branch removes only this issue type for the object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMatchingGiftIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error for a list code that is not accepted, built on the same positional base constructor.
    ''' </summary>
    <Serializable()> Public Class InvalidListCodeIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid List code specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidListCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' Callers pass the result of their own list-code check as Expression; this class does not
        ''' validate anything itself.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidListCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The severity is Warning rather than Error, which sets this issue apart from every other
    ''' fixed-message issue in this file.
    ''' </summary>
    <Serializable()> Public Class InvalidMarketCodeIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "Invalid Market code specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMarketCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' The add and remove logic does not depend on severity, so the Warning level does not
        ''' change how it is raised or cleared.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMarketCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for a keycode that is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidKeyCodeIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Keycode specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidKeyCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' BusinessObject must be non-Nothing in both branches.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidKeyCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for a campaign that is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidCampaignIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Campaign specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCampaignIssue).FullName)
        End Function

        ''' <summary>
        ''' A True result adds a new instance on each call, so how repeats are stored is left to
        ''' ValidationIssues.Add.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCampaignIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for a fund that is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidFundIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Fund specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFundIssue).FullName)
        End Function

        ''' <summary>
        ''' Same raise and clear rules as the other code issues, keyed on the object Guid and this
        ''' type.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFundIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for an appeal that is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidAppealIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Appeal specified.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAppealIssue).FullName)
        End Function

        ''' <summary>
        ''' No Nothing check; the caller supplies a real object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAppealIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when applying a payment and activating a line would put registrations over
    ''' capacity; the capacity check itself is done by the caller.
    ''' </summary>
    <Serializable()> Public Class CannotActivateLineIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Applying payment and Activating the line will cause the registrations to exceed the capacity.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotActivateLineIssue).FullName)
        End Function

        ''' <summary>
        ''' Expression should be True exactly when activation would exceed capacity, and False
        ''' clears an issue raised earlier.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotActivateLineIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error that blocks advanced adjustments when a line's transactions are reported as incorrect.
    ''' </summary>
    <Serializable()> Public Class DebitsDoNotMatchCreditsIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This order line has incorrect transactions. Cannot perform Advanced Adjustments.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DebitsDoNotMatchCreditsIssue).FullName)
        End Function

        ''' <summary>
        ''' The caller decides whether debits and credits disagree; this method only adds or removes
        ''' the issue.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DebitsDoNotMatchCreditsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when an adjustment is attempted on a line that is not invoiced.
    ''' </summary>
    <Serializable()> Public Class AdvancedAdjustmentNotAllowedIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This order line is not invoiced. Adjustment can only be made to invoiced order lines.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AdvancedAdjustmentNotAllowedIssue).FullName)
        End Function

        ''' <summary>
        ''' The add and remove rules are the same as for the other Error issues.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AdvancedAdjustmentNotAllowedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error whose text comes from the caller, so one class can cover several different date
    ''' problems.
    ''' </summary>
    <Serializable()> Public Class InvalidDateIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            ' The caller's Message goes into the last base argument in place of a fixed string.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The message is not part of the key, so an object holds one date issue at a time, and
            ' a False assert clears it whatever text it was raised with.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Message is used only when Expression is True; in the clear branch it is ignored.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when the warehouse or bin is not accepted.
    ''' </summary>
    <Serializable()> Public Class InvalidWarehouseIdIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Warehouse/Bin.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidWarehouseIdIssue).FullName)
        End Function

        ''' <summary>
        ''' BusinessObject must not be Nothing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidWarehouseIdIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error raised when the next gift date is not later than this gift's date; the comparison is
    ''' made by the caller.
    ''' </summary>
    <Serializable()> Public Class InvalidNextGiftDateIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Next Gift Date should be greater than this Gift Date.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidNextGiftDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Passing False once the dates are in order removes the issue from the object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidNextGiftDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Informational issue that needs no response; the currency appears in its message, its key and
    ''' the base constructor call.
    ''' </summary>
    <Serializable()> Public Class OrderCurrencyAlreadyLockedIssue

        Inherits Validation.IssueBase

        Public Sub New(BusinessObject As IBusinessObject, Currency As String)
            ' Currency is passed to the base constructor as its second argument as well as being
            ' used below.
            MyBase.New(BusinessObject, Currency)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Order currency already locked issue"
            ' With Currency "USD" the text reads "The Order has been locked to USD order currency
            ' cannot be changed."; a Nothing currency joins as empty text.
            Message = "The Order has been locked to " & Currency & " order currency cannot be changed."

        End Sub

        ''' <summary>
        ''' Unlike the other keys here, Currency fills the third slot, e.g.
        ''' "&lt;guid&gt;:CALNENIX.API.Base.OrderInfo.OrderCurrencyAlreadyLockedIssue:USD". An entry
        ''' raised for one currency is cleared only by a False assert with that same currency.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, Currency As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(OrderCurrencyAlreadyLockedIssue).FullName, Currency)
        End Function

        ''' <summary>
        ''' A Nothing BusinessObject is ignored, and Currency must match between raising and
        ''' clearing.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Currency As String)
            If BusinessObject IsNot Nothing Then
                ' The key is built once and used for both the lookup and the removal, so both
                ' branches refer to the same currency-specific entry.
                Dim issueKey As String = GetKey(BusinessObject, Currency)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New OrderCurrencyAlreadyLockedIssue(BusinessObject, Currency))
                    ' After the Add, the entry stored under issueKey is read back, and if it
                    ' reports Responded it is removed at once, so an answered notice does not stay
                    ' on the object. The indexer expects the Add to have stored the entry under
                    ' exactly this key.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    ' Only the entry for this currency is removed; a lock issue raised with a
                    ' different currency stays.
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Informational issue, needing no response, shown when the currency is changed after an
    ''' invoice has been printed.
    ''' </summary>
    <Serializable()> Public Class CurrencyChangeAfterInvoicePrintedIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            ' Only the object is passed to the base constructor here; severity and text are set
            ' after it.
            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid currency change issue"
            Message = "Invoice has already been printed. Currency change will not be allowed."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CurrencyChangeAfterInvoicePrintedIssue).FullName)

        End Function

        ''' <summary>
        ''' A Nothing object is ignored; unlike the currency-lock issue, the key has no currency
        ''' part.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CurrencyChangeAfterInvoicePrintedIssue(BusinessObject))
                    ' As with the currency lock, an entry found Responded right after the Add is
                    ' removed, so the notice is dropped once it has been answered.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    ' The False branch clears by the same key, whether or not an entry exists.
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Informational issue shown when the currency is changed after a receipt has been recorded for
    ''' the order.
    ''' </summary>
    <Serializable()> Public Class CurrencyChangeAfterReceiptIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid currency change issue"
            Message = "Receipt has already been recorded for this order. Currency change will not be allowed."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CurrencyChangeAfterReceiptIssue).FullName)

        End Function

        ''' <summary>
        ''' Follows the add, check Responded, remove pattern of the previous class, keyed on this
        ''' type.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CurrencyChangeAfterReceiptIssue(BusinessObject))
                    ' The read back after Add depends on GetKey matching the key the issue is
                    ' stored under.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

#Region " Payment Schedule Features "

    ''' <summary>
    ''' Informational issue raised when a payment has already been processed from the schedule; its
    ''' message points the user to MANUAL or IMMEDIATE.
    ''' </summary>
    <Serializable()> Public Class ProcessSchedulePaymentExistsIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Pay Frequency Issue"
            Message = "Payment has already been processed from this schedule. Select MANUAL/IMMEDIATE if want to change the schedule."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProcessSchedulePaymentExistsIssue).FullName)

        End Function

        ''' <summary>
        ''' A True assert adds the notice, and an entry that reports Responded is removed straight
        ''' after.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New ProcessSchedulePaymentExistsIssue(BusinessObject))
                    ' This removal after the Add is what stops an answered notice from being shown
                    ' again on the next True assert.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Question issue that needs an answer about deleting pending schedules, with YES (the default)
    ''' and NO responses owned by this issue.
    ''' </summary>
    <Serializable()> Public Class ConfirmScheduleDeleteIssue

        Inherits Validation.IssueBase

        ''' <summary>
        ''' Working variable for building the responses; afterwards it refers to the NO response.
        ''' </summary>
        Private _oResponse As Validation.IssueResponse

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Caption = "Delete Payment Schedule Confirmation"
            Message = "Payment schedule already exists for this order line. What do you  want to do?"
            Severity = Validation.IssueSeverityEnum.Question
            ResponseRequired = True

            ' Me is passed as the second argument, so each response is linked to this issue,
            ' unlike the associate-dues confirmation, which passes Nothing.
            _oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.YES, Me, "Yes - Delete all the pending schedules.")
            MyBase.Responses.Add(_oResponse)

            ' YES, meaning delete all pending schedules, is the default response.
            MyBase.Responses.DefaultResponse = _oResponse

            _oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.NO, Me, "No - I do not want to delete the schedule at this time.")
            MyBase.Responses.Add(_oResponse)

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmScheduleDeleteIssue).FullName)

        End Function
        ''' <summary>
        ''' Unlike the informational issues, this Assert does not remove an entry after adding it,
        ''' even if it was answered; issueKey is used only in the clear branch.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New ConfirmScheduleDeleteIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Informational pay-frequency issue whose message comes from the caller.
    ''' </summary>
    <Serializable()> Public Class CannotSchedulePaymentIssue

        Inherits Validation.IssueBase

        ''' <summary>
        ''' The parameter named Message hides the inherited Message property inside this
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Pay Frequency Issue"
            ' Me is needed because, without it, Message = Message would assign the parameter to
            ' itself and leave the property as the base set it.
            Me.Message = Message

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotSchedulePaymentIssue).FullName)

        End Function

        ''' <summary>
        ''' Message defaults to an empty string, so a True assert without text raises an issue with
        ''' an empty message; the key does not include the message.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Optional Message As String = "")

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CannotSchedulePaymentIssue(BusinessObject, Message))
                    ' As with the other informational issues, an entry found Responded after the
                    ' Add is removed at once.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Informational issue raised when the SCHEDULE frequency is chosen for a product that is not
    ''' an exhibition product.
    ''' </summary>
    <Serializable()> Public Class CannotHaveSCHEDULEForNonXBTProductsIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Pay Frequency Issue"
            Message = "Frequency type SCHEDULE is allowed only for Exhibition products."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotHaveSCHEDULEForNonXBTProductsIssue).FullName)

        End Function

        ''' <summary>
        ''' A Nothing object is ignored; otherwise True adds the notice and False clears it by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CannotHaveSCHEDULEForNonXBTProductsIssue(BusinessObject))
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Informational issue raised when no product-level payment schedule is defined for the
    ''' exhibition.
    ''' </summary>
    <Serializable()> Public Class ProductLevelPaymentScheduleDoesNotExistIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Pay Frequency Issue"
            Message = "Product level payment schedule is not defined for this exhibition."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductLevelPaymentScheduleDoesNotExistIssue).FullName)

        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New ProductLevelPaymentScheduleDoesNotExistIssue(BusinessObject))
                    ' An answered entry is removed straight after the Add, the same way as in the
                    ' sibling schedule issues.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Informational issue that blocks a change to IMMEDIATE once any scheduled payment has been
    ''' received or processed.
    ''' </summary>
    <Serializable()> Public Class PaidPaymentScheduleExistsIssue

        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Pay Frequency Issue"
            Message = "Pay frequency cannot be changed to IMMEDIATE if any of the scheduled payment has been received or processed."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PaidPaymentScheduleExistsIssue).FullName)

        End Function

        ''' <summary>
        ''' Callers pass True while such a payment exists; False clears the entry, and a Nothing
        ''' object is ignored.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            If BusinessObject IsNot Nothing Then
                Dim issueKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New PaidPaymentScheduleExistsIssue(BusinessObject))
                    ' A Responded entry is dropped right after being added, so the notice does not
                    ' remain once it has been answered.
                    If BusinessObject.ValidationIssues(issueKey).Responded Then
                        BusinessObject.ValidationIssues.Remove(issueKey)
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(issueKey)
                End If
            End If

        End Sub

    End Class

#End Region

End Namespace
