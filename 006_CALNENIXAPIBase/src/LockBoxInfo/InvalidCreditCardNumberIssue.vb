' Defines lockbox validation issues, each an IssueBase subclass that a business object records in
' its ValidationIssues collection. Each class pairs a constructor that fixes severity and text
' with a Shared GetKey that builds "guid:full type name:" and a Shared Assert that either adds a
' new issue or removes the earlier one by that key. Most Asserts take a Boolean from the caller,
' where True means the problem exists and the issue is added. The order and invoice checks instead
' query OrderDetails themselves and add the issue only when no matching row comes back. Keys
' combine the object's Guid with the issue's type name, so each Remove names one issue kind on one
' object and leaves the object's other issues alone.
Imports CALNENIX.API.Core

Namespace LockBoxInfo


    <Serializable()>
    Public Class InvalidCreditCardNumberIssue
        Inherits API.Core.Validation.IssueBase

        ''' <summary>
        ''' Unlike most classes here, it passes the code pair "APP" and 64 in place of message text;
        ''' the pair goes to the base constructor unchanged and is not interpreted in this class.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject,
                       "",
                       API.Core.Validation.IssueSeverityEnum.Error, Nothing, False,
                       "APP", 64)
        End Sub
        ''' <summary>
        ''' Builds the lookup key from the object's Guid and this type's full name, each followed by
        ''' a colon, e.g. "&lt;guid&gt;:&lt;namespace&gt;.InvalidCreditCardNumberIssue:"; Remove
        ''' finds the issue only through this exact string, so changing the format changes what
        ''' Assert's False branch matches.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCreditCardNumberIssue).FullName)
        End Function

        ''' <summary>
        ''' True means the card number is invalid and a new issue is added; False clears any earlier
        ''' one for the same object, so calling Assert on every check keeps the collection in step
        ''' with the current value.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCreditCardNumberIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidOptionsInReceiptTypeCode
        Inherits API.Core.Validation.IssueBase

        ''' <summary>
        ''' Information severity with a default text; a non-empty Message replaces that text, while
        ''' the empty default of Assert's optional parameter keeps the default.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject,
                       "",
                       API.Core.Validation.IssueSeverityEnum.Information, Nothing, False,
                       "Invalid Options in Receipt Type code. Please contact system Administrator.")
            If Message.Length > 0 Then
                MyBase.Message = Message
            End If
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionsInReceiptTypeCode).FullName)
        End Function

        ''' <summary>
        ''' Message matters only when Expression is True; the False branch removes by key whatever
        ''' text the earlier issue carried.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, Optional Message As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOptionsInReceiptTypeCode(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidExpirationDateIssue
        Inherits API.Core.Validation.IssueBase
        ''' <summary>
        ''' Passes the code pair "CCP" and 10 to the base in place of message text, in the same way
        ''' as the credit card issue above.
        ''' </summary>
        Public Sub New(BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject,
                       "",
                       API.Core.Validation.IssueSeverityEnum.Error, Nothing, False,
                       "CCP", 10)
        End Sub
        ''' <summary>
        ''' Shadows, unlike the Overloads used by the sibling classes, hides every base member named
        ''' GetKey, whatever its signature; a call made through the IssueBase type name still
        ''' reaches the base version.
        ''' </summary>
        Shared Shadows Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExpirationDateIssue).FullName)
        End Function
        ''' <summary>
        ''' Same contract as the other Boolean Asserts: True adds an expiration date issue, False
        ''' removes it by this class's key.
        ''' </summary>
        Shared Shadows Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidExpirationDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()>
    Public Class PendingReceiptsExistForBatch
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            ' Error with fixed text; the caller passes True to Assert when the condition holds and
            ' False to clear it.
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Pending receipts exist for this Batch. Batch cannot be posted.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PendingReceiptsExistForBatch).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PendingReceiptsExistForBatch(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class ReceiptIsPostedCannotCreateUnappliedReceipt
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            ' Same add and remove contract as above; only the fixed text differs.
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Receipt is already posted. Cannot create unapplied receipt.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptIsPostedCannotCreateUnappliedReceipt).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptIsPostedCannotCreateUnappliedReceipt(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class ReceiptIsInErrorCannotCreateUnappliedReceipt
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            ' Same contract again; this issue and the posted-receipt issue have different type
            ' names, so each has its own key and can be set or cleared independently on one
            ' receipt.
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Receipt is in error. Cannot create unapplied receipt.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptIsInErrorCannotCreateUnappliedReceipt).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptIsInErrorCannotCreateUnappliedReceipt(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class ReceiptAmtIsNotAvailToCreateUnappliedReceipt
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            ' Same Boolean contract; only the text differs.
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Receipt amount is not available to create unapplied receipt.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptAmtIsNotAvailToCreateUnappliedReceipt).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptAmtIsNotAvailToCreateUnappliedReceipt(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidOrderNumberIssue
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Order/Line Number.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderNumberIssue).FullName)
        End Function

        ''' <summary>
        ''' Inverts the usual pattern: there is no Expression argument, because the method looks the
        ''' order up itself and adds the issue only when nothing matches.
        ''' </summary>
        Public Overloads Shared Sub Assert(OrderNumber As String, OrderLineNumber As Integer, ByVal BusinessObject As Core.IBusinessObject)
            Dim bFound As Boolean = False
            ' An empty order number counts as found, so a blank field clears the issue instead of
            ' raising it.
            If OrderNumber.Length = 0 Then
                bFound = True
            Else
                ' Rows are limited to the organization and unit in the object's BusinessContext,
                ' so an order that exists only under another unit is reported as invalid.
                Dim oOrderDetailsColl As API.OrderInfo.IOrderDetails = BusinessObject.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails")
                With oOrderDetailsColl
                    .Filter.Add("OrganizationId", BusinessObject.BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", BusinessObject.BusinessContext.OrgUnitId)
                    .Filter.Add("OrderNumber", OrderNumber)
                    If OrderLineNumber > 0 Then
                        .Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
                    End If
                    .Fill()
                End With
                ' Count is read only after Fill has loaded the rows that match the filters.
                bFound = (oOrderDetailsColl.Count > 0)
            End If

            If bFound Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Add(New InvalidOrderNumberIssue(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidInvoiceNumberIssue
        Inherits API.Core.Validation.IssueBase


        Public Sub New(oBusinessObject As API.Core.IBusinessObject)
            MyBase.New(oBusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Invoice Number.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal oBusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(InvalidInvoiceNumberIssue).FullName)
        End Function

        ''' <summary>
        ''' Same lookup as the order check, but it matches OrderDetails rows by InvoiceNumber within
        ''' the current organization and unit; an empty invoice number again counts as found and
        ''' clears the issue.
        ''' </summary>
        Public Overloads Shared Sub Assert(InvoiceNumber As String, oBusinessObject As Core.IBusinessObject)
            Dim bFound As Boolean = False
            If InvoiceNumber.Length = 0 Then
                bFound = True
            Else
                Dim oOrderDetailsColl As API.OrderInfo.IOrderDetails = oBusinessObject.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails")
                With oOrderDetailsColl
                    .Filter.Add("OrganizationId", oBusinessObject.BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", oBusinessObject.BusinessContext.OrgUnitId)
                    .Filter.Add("InvoiceNumber", InvoiceNumber)
                    .Fill()
                End With
                bFound = (oOrderDetailsColl.Count > 0)
            End If

            If bFound Then
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            Else
                oBusinessObject.ValidationIssues.Add(New InvalidInvoiceNumberIssue(oBusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class InvalidDistOrderNumberLineIssue
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Order/Line Number.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDistOrderNumberLineIssue).FullName)
        End Function

        ''' <summary>
        ''' Differs from InvalidOrderNumberIssue.Assert only in always filtering on the line number:
        ''' a line of 0 is sent as "0" and must match a row with that line number, rather than any
        ''' line of the order.
        ''' </summary>
        Public Overloads Shared Sub Assert(OrderNumber As String, OrderLineNumber As Integer, ByVal BusinessObject As Core.IBusinessObject)
            Dim bFound As Boolean = False
            If OrderNumber.Length = 0 Then
                bFound = True
            Else

                Dim oOrderDetailsColl As API.OrderInfo.IOrderDetails = BusinessObject.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails")
                With oOrderDetailsColl
                    .Filter.Add("OrganizationId", BusinessObject.BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", BusinessObject.BusinessContext.OrgUnitId)
                    .Filter.Add("OrderNumber", OrderNumber)
                    .Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
                    .Fill()
                End With
                bFound = (oOrderDetailsColl.Count > 0)
            End If

            If bFound Then
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Add(New InvalidDistOrderNumberLineIssue(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class CanNotDeleteIssue
        Inherits API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            ' Same Boolean add and remove contract as the first class in this file.
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Posted transaction(s) exist for this batch. Batch cannot be deleted.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CanNotDeleteIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class IncorrectReceiptDistExistsIssue
        Inherits API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject, ByVal SeqID As Integer)
            ' A Warning built with the True flag and a set of answer choices, unlike the Errors
            ' around it; SeqID is placed in the text, e.g. 7 gives "...with Bank Sequence 7
            ' doesn't match orders...".
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Warning, Nothing, True, String.Concat("Order Number for record with Bank Sequence ", CStr(SeqID), " doesn't match orders in receipt distribution. Do you want to continue? "))
            Caption = "Incorrect Receipt Distribution Exists Issue"

            ' Yes is added first and made the default response; No and a None response labelled to
            ' continue for all records follow it, in that order.
            Dim Response As New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, Nothing, "Yes - Continue and Validate.")
            Me.Responses.Add(Response)
            Me.Responses.DefaultResponse = Response

            Response = New CALNENIX.API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, Nothing, "No - I have to make corrections.")
            Me.Responses.Add(Response)

            Response = New CALNENIX.API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.None, Nothing, "Continue and Validate All. ")
            Me.Responses.Add(Response)

        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IncorrectReceiptDistExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Takes the concrete Core.BusinessObject rather than the interface and does nothing when
        ''' it is Nothing, so a missing object neither adds nor clears the warning.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal SeqID As Integer)
            If BusinessObject IsNot Nothing Then
                ' The key is built before the branch but is read only by the Remove path.
                Dim sKey As String = GetKey(BusinessObject)
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New IncorrectReceiptDistExistsIssue(BusinessObject, SeqID))
                Else
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class InValidAccountIssue
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Account.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InValidAccountIssue).FullName)
        End Function

        ''' <summary>
        ''' Plain Boolean contract: True adds an invalid account issue, and False clears it by key.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InValidAccountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
