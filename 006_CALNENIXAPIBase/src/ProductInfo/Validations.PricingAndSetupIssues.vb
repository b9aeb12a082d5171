' Defines the validation issues for product setup, pricing, shipping, quick picks, GL priorities
' and dates. Each issue derives from IssueBase or YesNoIssue and fixes its own severity and
' message. Most classes pair a Shared GetKey with a Shared Assert. When the condition is true,
' Assert adds a new issue to the object's ValidationIssues. Otherwise it removes the issue by a
' key built from the object's Guid and the class's full type name, so calling Assert on every pass
' keeps the issue in step with the object's current state. A few classes differ:
' StoredProcedureExecutionError takes a key from its caller and has no object,
' ValidateProductInformationIssue has no Assert, and four Assert methods take the object before
' the condition.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace ProductInfo

    ''' <summary>
    ''' Information-level issue with fixed text about orders blocking a change to the product's zero
    ''' flag. The check itself is made by the caller, which passes its result to Assert.
    ''' </summary>
    <Serializable()> Public Class CannotMarkZeroPriceFlagIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            ' The empty second argument sits in the slot where StoredProcedureExecutionError
            ' passes its caller-supplied key. The other classes here also leave it empty and rely
            ' on GetKey for removal.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Cannot update zero flag as there are orders associated with this product.")
        End Sub
        ''' <summary>
        ''' Shadows hides any inherited member named GetKey when it is reached through this class.
        ''' Being Shared, it binds to the type named at the call, which is why Assert names this
        ''' class explicitly. For an object whose Guid formats as G, the result is "G:", then this
        ''' type's full name, then a trailing colon.
        ''' </summary>
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotMarkZeroPriceFlagIssue).FullName)
        End Function
        ''' <summary>
        ''' Expression True means the problem is present and an issue is added; False removes it by
        ''' key. A Nothing BusinessObject fails on the ValidationIssues access in either branch.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                ' Every true call builds a fresh instance, so repeated validation passes hand the
                ' collection a new issue object each time.
                BusinessObject.ValidationIssues.Add(New CannotMarkZeroPriceFlagIssue(BusinessObject))
            Else
                ' This branch runs on every pass where the condition is false, including when no
                ' such issue was ever added.
                BusinessObject.ValidationIssues.Remove(CannotMarkZeroPriceFlagIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Uses the single-argument base constructor and then sets severity, response flag, caption and
    ''' message through properties. The other classes here pass these values to the base constructor
    ''' instead.
    ''' </summary>
    <Serializable()> Public Class BinDeletionIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Information
            Me.ResponseRequired = False
            ' Concat with a single argument yields that literal unchanged. This is the only class
            ' in the file that assigns Caption directly.
            Me.Caption = [String].Concat("Bin Deletion Issue")
            Me.Message = [String].Concat("Products exist for this bin. Can not be deleted.")
        End Sub

        ''' <summary>
        ''' Declared with Overloads rather than Shadows, so inherited GetKey overloads with other
        ''' signatures stay visible through this class.
        ''' </summary>
        Public Overloads Shared Function GetKey(BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BinDeletionIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds a new BinDeletionIssue; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BinDeletionIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(BinDeletionIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Carries a stored procedure's error message with no business object attached. There is no
    ''' GetKey or Assert, so code that adds it must also remove it using the same key it supplied.
    ''' </summary>
    <Serializable()> Public Class StoredProcedureExecutionError
        Inherits IssueBase

        Public Sub New(Key As String, ErrorMessage As String)
            ' New String(-1) {} is a zero-length array. It is passed as an extra trailing
            ' argument, which only this class and the four price and schedule issues at the end of
            ' the file supply.
            MyBase.New(Nothing, Key, IssueSeverityEnum.Error, Nothing, False, ErrorMessage, New String(-1) {})
        End Sub

    End Class

    ' <summary>
    ' Represents an issue where the product information values cannot be validated in a stored procedure
    ' </summary>
    <Serializable()> Public Class ValidateProductInformationIssue
        Inherits IssueBase

        ''' <summary>
        ''' The message comes entirely from the caller, so this one type can carry whatever text the
        ''' validating code reports.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' This class has no Assert, so code that adds the issue itself must use this key to clear
        ''' it later.
        ''' </summary>
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ValidateProductInformationIssue).FullName)
        End Function

    End Class

    <Serializable()> Partial Public Class InvalidProductIDForQuickPickSetupIssue
        Inherits IssueBase
        ''' <summary>
        ''' Error severity with fixed text. The constructor accepts any IBusinessObject, but the key
        ''' and Assert methods below accept only quick-pick objects.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "No product exists with this product ID.")
        End Sub


        ''' <summary>
        ''' Typed to IProductQuickPick, so only quick-pick objects can be keyed or asserted through
        ''' this class. The ByRef parameter is never reassigned, so the caller's variable still
        ''' refers to the same object afterwards.
        ''' </summary>
        Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.ProductInfo.IProductQuickPick) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIDForQuickPickSetupIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the invalid-ID issue to the quick pick; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As CALNENIX.API.ProductInfo.IProductQuickPick)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidProductIDForQuickPickSetupIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidProductIDForQuickPickSetupIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Partial Public Class InvalidPublicProductIDForQuickPickSetupIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Error severity. Its key differs from the invalid-ID issue above, so one quick pick
            ' can carry both issues, and each is cleared independently.
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "This product is already a public quick pick product of another user.")
        End Sub


        ''' <summary>
        ''' Same key shape as the other classes, using this class's own type name, so it never
        ''' collides with the invalid-ID key on the same quick pick.
        ''' </summary>
        Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.ProductInfo.IProductQuickPick) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPublicProductIDForQuickPickSetupIssue).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, ByRef BusinessObject As CALNENIX.API.ProductInfo.IProductQuickPick)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPublicProductIDForQuickPickSetupIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidPublicProductIDForQuickPickSetupIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Issue to check whether current order has one or more line items have a quantity different than the Inventory Qty available
    <Serializable()> Public Class OrderQuantityChangedIssue
        Inherits YesNoIssue

        ''' <summary>
        ''' Passes Warning severity, "INV", 16 and a one-element array holding an empty string to
        ''' YesNoIssue as they stand. The question text is left to whatever YesNoIssue does with an
        ''' empty message.
        ''' </summary>
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Warning, "INV", 16, New String() {String.Empty})
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderQuantityChangedIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the quantity warning to the object; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OrderQuantityChangedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(OrderQuantityChangedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The message varies per call but the key does not: only the object and this type identify the
    ''' issue. A later false Assert clears the issue whatever message it carried.
    ''' </summary>
    <Serializable()> Public Class XBTParentProductIssues
        Inherits IssueBase


        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(XBTParentProductIssues).FullName)
        End Function


        ''' <summary>
        ''' Message is used only when the issue is added; the removal branch ignores it.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New XBTParentProductIssues(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(XBTParentProductIssues.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Fixed error text about a missing booth product. Its key is separate from
    ''' XBTParentProductIssues, so both can be present on one object.
    ''' </summary>
    <Serializable()> Public Class InvalidXBTProductBoothIssues
        Inherits IssueBase


        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Booth product not assigned.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidXBTProductBoothIssues).FullName)
        End Function


        ''' <summary>
        ''' True adds the booth issue; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidXBTProductBoothIssues(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidXBTProductBoothIssues.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Error for a CRT product whose parent product does not equal its product code. The rule lives
    ''' in the text, while the comparison is made by the caller.
    ''' </summary>
    <Serializable()> Public Class CRTProductCodeMatchingIssues
        Inherits IssueBase


        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Parent Product must be equal to Product Code for CRT products")
        End Sub


        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CRTProductCodeMatchingIssues).FullName)
        End Function


        ''' <summary>
        ''' True adds the code-matching issue; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CRTProductCodeMatchingIssues(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(CRTProductCodeMatchingIssues.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' A second CRT parent-product rule with its own key, so a product can carry this and the
    ''' code-matching issue at the same time.
    ''' </summary>
    <Serializable()> Public Class CRTCertificationDoesntExistsIssues
        Inherits IssueBase


        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Parent Product must be the certification code.")
        End Sub


        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CRTCertificationDoesntExistsIssues).FullName)
        End Function


        ''' <summary>
        ''' True adds the certification issue; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CRTCertificationDoesntExistsIssues(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(CRTCertificationDoesntExistsIssues.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The 100 appears only in the message text; the sum is computed by the caller. For rows of 40
    ''' and 50 the total is 90, so a caller passing True adds this issue. Once the rows total 100, a
    ''' False call clears it.
    ''' </summary>
    <Serializable()> Public Class IncorrectPaymentScheduleTotalIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Payment schedule due percentage does not add up to 100")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IncorrectPaymentScheduleTotalIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New IncorrectPaymentScheduleTotalIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(IncorrectPaymentScheduleTotalIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error whose message names the product that lacks pricing under the default rate structure
    ''' and rate code.
    ''' </summary>
    <Serializable()> Public Class PricingNotAvailableForDefaultRateStructureAndCodeIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ProductID As String)
            ' For ProductID "A100" the message ends "product .A100". A Nothing ProductID
            ' concatenates as an empty string, leaving the message ending "product .".
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Pricing not available for default rate structure and rate code for product ." + ProductID)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PricingNotAvailableForDefaultRateStructureAndCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' ProductID is used only to build the message on the true branch; removal needs only the
        ''' object.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ProductID As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PricingNotAvailableForDefaultRateStructureAndCodeIssue(BusinessObject, ProductID))
            Else
                BusinessObject.ValidationIssues.Remove(PricingNotAvailableForDefaultRateStructureAndCodeIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error with fixed text tying a missing unit weight to the shipping amount calculation.
    ''' </summary>
    <Serializable()> Public Class UnitWeightNotDefinedIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Unit weight not defined.  Shipping amount cannot be calculated.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UnitWeightNotDefinedIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UnitWeightNotDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(UnitWeightNotDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error whose message lists the lookup values for which no shipping charge definition was
    ''' found.
    ''' </summary>
    <Serializable()> Public Class NoShippingChargesDefinedIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, CountryCode As String, ShipViaCode As String, CalculationMethod As String, ProductID As String)
            ' The & and + operators both concatenate here because every operand is a String.
            ' Country "US", ship via "UPS", method "W" and product "P1" give a message ending
            ' "method 'W' for product P1".
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "No shipping charge definition available for country code '" & CountryCode & "', ship via code '" + ShipViaCode + "' and calculation method '" + CalculationMethod + "' for product " + ProductID)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoShippingChargesDefinedIssue).FullName)
        End Function

        ''' <summary>
        ''' The four descriptive arguments matter only when adding. The removal key ignores them, so
        ''' a false call clears the issue whatever values it was raised with.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, CountryCode As String, ShipViaCode As String, CalculationMethod As String, ProductID As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NoShippingChargesDefinedIssue(BusinessObject, CountryCode, ShipViaCode, CalculationMethod, ProductID))
            Else
                BusinessObject.ValidationIssues.Remove(NoShippingChargesDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error with fixed text rejecting a product shipping record for product type 'CAC'. The type
    ''' check itself is made by the caller.
    ''' </summary>
    <Serializable()> Public Class ProductShippingIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Product Shipping record cannot be added for products with Product Type 'CAC'")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductShippingIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ProductShippingIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ProductShippingIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Represents an issue where a discount exists on a specific product
    <Serializable()> Partial Public Class DeleteDiscountOnSpecificProductIssue
        Inherits YesNoIssue
        ''' <summary>
        ''' The YesNoIssue base receives only the object and an empty value; the message is assigned
        ''' separately afterwards.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            ' Assigned after the base constructor runs, so this text replaces any message the base
            ' set.
            Me.Message = "Details exist for this discount. Do you want to delete them?"
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteDiscountOnSpecificProductIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the yes/no question about deleting discount details; False removes it by the
        ''' key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteDiscountOnSpecificProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(DeleteDiscountOnSpecificProductIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Represents an issue where product purchasing group is missing and validation triggered from product setup.
    <Serializable()> Public Class InvalidPurchasingGroupIssue
        Inherits IssueBase
        ''' <summary>
        ''' Error with fixed text for a missing or invalid purchasing group.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Purchasing Group Issue defined.")
        End Sub
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPurchasingGroupIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPurchasingGroupIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidPurchasingGroupIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Represents an issue where revenue distribution master can not be deleted.
    <Serializable()> Public Class DeleteRevDistMasterIssue
        Inherits IssueBase
        ''' <summary>
        ''' Information severity with fixed text, raised when details block deleting a revenue
        ''' distribution master.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Details exists cannot delete.")
        End Sub
        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteRevDistMasterIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteRevDistMasterIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(DeleteRevDistMasterIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ' Represents an issue where count of priority not sequentially.
    <Serializable()> Public Class IncorrectPriorityIssue
        Inherits IssueBase
        ''' <summary>
        ''' Its message is identical to PriorityNotDefinedIssue's. Only the type name in the key
        ''' tells them apart, so both can be present at once and each is cleared separately.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The priority of the GL accounts is not set up correctly.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IncorrectPriorityIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds the priority-order issue; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New IncorrectPriorityIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(IncorrectPriorityIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Represents an issue where priority is not defined.
    <Serializable()> Public Class PriorityNotDefinedIssue
        Inherits IssueBase
        ''' <summary>
        ''' Same message as IncorrectPriorityIssue but a separate key. Clearing one leaves the other
        ''' untouched.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The priority of the GL accounts is not set up correctly.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PriorityNotDefinedIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PriorityNotDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(PriorityNotDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ' Represents an issue where Amount Within Priority is not defined.
    <Serializable()> Public Class AmtWithinPriorityNotDefinedIssue
        Inherits IssueBase
        ''' <summary>
        ''' Error with fixed text for a missing amount within a priority.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Amount within Priority not defined.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmtWithinPriorityNotDefinedIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AmtWithinPriorityNotDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(AmtWithinPriorityNotDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    '<summary>
    'Represents an issue where the tax category is not defined
    '</summary>
    <Serializable()> Partial Public Class TaxCategoryNotDefinedIssue
        Inherits IssueBase
        ''' <summary>
        ''' Error with fixed text requiring a tax or VAT category on a taxable account.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "A taxable account needs a tax category or a VAT category.")
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TaxCategoryNotDefinedIssue).FullName)
        End Function

        ''' <summary>
        ''' Unlike most Assert methods here, the object comes first and the condition second.
        ''' Positional callers must keep that order, or the call will not match this signature.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New TaxCategoryNotDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(TaxCategoryNotDefinedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Public Class ErrorWhileUploadingImageIssue
        Inherits IssueBase

        ''' <summary>
        ''' The error message comes from the caller, so one issue type carries whatever upload
        ''' failure text is reported.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorWhileUploadingImageIssue).FullName)
        End Function

        ''' <summary>
        ''' Object first, then condition, then message. The message is used only when adding, and
        ''' the key ignores it.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New ErrorWhileUploadingImageIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(ErrorWhileUploadingImageIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Public Class InvalidBeginDateIssue
        Inherits IssueBase

        ''' <summary>
        ''' The caller supplies the message, letting one type report several kinds of begin-date
        ''' problem under a single key.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBeginDateIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the begin-date issue with the given text; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBeginDateIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidBeginDateIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> Public Class InvalidEndDateIssue
        Inherits IssueBase

        ''' <summary>
        ''' Its key is separate from InvalidBeginDateIssue, so begin-date and end-date problems can
        ''' be present and cleared independently.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
        End Sub

        Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the end-date issue with the given text; False removes it by the key above.
        ''' </summary>
        Public Overloads Shared Sub Assert(BusinessObject As IBusinessObject, Expression As Boolean, ErrorMessage As String)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEndDateIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidEndDateIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error with fixed text: a write-off tolerance of 15 against a price of 10 breaks the stated
    ''' rule. A tolerance of 10 meets it, since equality is allowed.
    ''' </summary>
    <Serializable()> Public Class WriteoffAmountIncorrectIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Writeoff Tolerance must be less than or equal to Price.", New String(-1) {})
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WriteoffAmountIncorrectIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds the tolerance issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New WriteoffAmountIncorrectIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(WriteoffAmountIncorrectIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Same rule shape as the write-off check: a fair market value of 120 against a price of 100
    ''' breaks it, and 100 against 100 passes.
    ''' </summary>
    <Serializable()> Public Class FairMarketValueIncorrectIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Fair Market Value must be less than or equal to Price.", New String(-1) {})
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FairMarketValueIncorrectIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the fair-market-value issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New FairMarketValueIncorrectIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(FairMarketValueIncorrectIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A min price of 50 with a max of 40 breaks the stated rule, while equal values pass.
    ''' </summary>
    <Serializable()> Public Class MinPriceIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Min Price must be less than or equal to Max Price.", New String(-1) {})
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MinPriceIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the min-price issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MinPriceIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(MinPriceIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error with fixed text for an incorrect schedule ID. Like the three issues before it, it
    ''' passes a trailing empty array to the base.
    ''' </summary>
    <Serializable()> Public Class ADVScheduleIDIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "ADV Schedule ID is incorrect.", New String(-1) {})
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ADVScheduleIDIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the schedule-ID issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ADVScheduleIDIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(ADVScheduleIDIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Information severity. The text states the rule the caller enforces: the flag may change only
    ''' when the subsystem is 'MBR' and the product type is 'I'.
    ''' </summary>
    <Serializable()> Public Class UseScheduleFlagIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Use schedule flag value can only be changed if Subsystem of the Product is 'MBR' and Product Type is 'I'.")
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UseScheduleFlagIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the schedule-flag issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UseScheduleFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(UseScheduleFlagIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error with fixed text for an invalid fund. It follows the same Shadows GetKey and Assert
    ''' pattern as the classes just before it.
    ''' </summary>
    <Serializable()> Public Class InvalidFundIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Fund defined")
        End Sub
        Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFundIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the fund issue; False removes it by the key above.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidFundIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidFundIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
