' Defines the validation issues that product-information rules attach to business objects. Each
' class derives from IssueBase (or YesNoIssue) and fixes its caption, message and, mostly, an
' Error severity in its constructor. Each class also has a shared GetKey that rebuilds the string
' under which that issue sits in an object's ValidationIssues collection, usually
' "Guid:TypeFullName:" with an empty last segment, so every issue of one class on one object
' shares one key. Classes with a shared Assert let a rule toggle its issue: a true expression adds
' a new issue and a false one removes the entry at GetKey, so rules must be re-run whenever the
' checked data changes. A few issues are built without a business object and key on the type name
' plus a fixed tag or a date instead.
Imports TCF = CALNENIX.Common.Utilities
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.Enumerations.ProductInfo
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports CALNENIX.API.Base.ValidationIssues

Namespace ProductInfo
    ''' <summary>
    ''' Error raised when an item referenced from orders is changed or deleted; MessageType is
    ''' spliced in as the noun for the referenced record, so "Pricing" yields "Can not be
    ''' modified/deleted, reference to this Pricing exists in orders."
    ''' </summary>
    <Serializable()> _
    Public Class OrderExistsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, MessageType As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Order exists Issue"
            Message = "Can not be modified/deleted, reference to this " + MessageType + " exists in orders."
        End Sub
        ''' <summary>
        ''' Builds the lookup key from the object's Guid and this type's full name, leaving the
        ''' third segment empty, e.g. "&lt;guid&gt;:&lt;namespace&gt;.OrderExistsIssue:". Reading
        ''' BusinessObject.Guid throws a NullReferenceException when BusinessObject is Nothing, and
        ''' the same holds for every Guid-based GetKey below.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsIssue).FullName)
        End Function
        ''' <summary>
        ''' Toggles the issue on the object: a true Expression adds a freshly built issue, and a
        ''' false one clears whatever is stored under GetKey. The rule calling it decides the
        ''' condition, and the message noun is only used on the add path.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, MessageType As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OrderExistsIssue(BusinessObject, MessageType))
            Else
                ' Removal finds the issue only if the collection stored it under the same
                ' "Guid:TypeName:" text built here, so the key format and the base class's keying
                ' must stay in step.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Passes only the message, as the sixth optional argument of the base constructor, so
    ''' severity, caption and response flag keep whatever defaults IssueBase supplies rather than
    ''' being set here.
    ''' </summary>
    <Serializable()>
    Public Class PricingEnddateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, , , , , "Can not be modified End date, reference to this Pricing exists in orders.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PricingEnddateIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PricingEnddateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Date warning whose whole text comes from the caller. Because the key ignores the message,
    ''' asserting again with different text still targets the same single key per object.
    ''' </summary>
    <Serializable()> _
    Public Class AvailableDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, strMessage As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Available Date Issue"
            Message = strMessage
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AvailableDateIssue).FullName)
        End Function
        ''' <summary>
        ''' Same add-or-clear toggle as the other issues; strMessage matters only when Expression is
        ''' true.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AvailableDateIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for records referenced from accounts. There is no Assert here, so callers add an
    ''' instance themselves and use GetKey to find or remove it.
    ''' </summary>
    <Serializable()> _
    Public Class AccountsExistsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, MessageType As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Account exists Issue"
            Message = "Can not be modified/deleted, reference to this " + MessageType + " exists in Accounts."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AccountsExistsIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error naming a product that has not passed validation, e.g. Product "ABC" gives "ABC is not
    ''' validated."
    ''' </summary>
    <Serializable()> _
    Public Class InvalidProductIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, Product As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Product Issue"
            Message = Product + " is not validated."
        End Sub
        ''' <summary>
        ''' Takes the concrete BusinessObject type rather than IBusinessObject, so callers must hold
        ''' that type. On the false path it removes only after Contains confirms the key is present.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, Product As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidProductIssue(BusinessObject, Product))
            Else
                Dim Key = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error carrying a caller-supplied description of a bad relation; the key depends only on the
    ''' object, not on the text.
    ''' </summary>
    <Serializable()> _
Public Class InvalidRelationIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Relation Issue"
            Message = strMessage
        End Sub
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRelationIssue(BusinessObject, strMessage))
            Else
                Dim Key = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRelationIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error about revenue-distribution percentages for one date that is not tied to any business
    ''' object. The base receives Nothing for the object and the date's short-date text as its
    ''' second argument, which is the same text GetKey puts in its last segment.
    ''' </summary>
    <Serializable()> _
Public Class InvalidPercentageValueIssue
        Inherits IssueBase
        Public Sub New(ByVal ReveDistDate As Date)
            MyBase.New(Nothing, ReveDistDate.ToShortDateString())
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Percentage Value Issue"
            ' String.Concat formats the Date with its default ToString, so the message shows
            ' date-and-time text in the current culture while the key uses ToShortDateString.
            Message = String.Concat("The percentage spread across revenue distribution does not total to 100% for the date ", ReveDistDate)
        End Sub

        ''' <summary>
        ''' String.Format renders the Nothing argument as an empty string, so the key starts with a
        ''' colon: ":&lt;namespace&gt;.InvalidPercentageValueIssue:&lt;short date&gt;". Different
        ''' dates give different keys, letting one issue exist per failing date, and the short-date
        ''' text depends on the current culture.
        ''' </summary>
        Public Shared Function GetKey(ByVal ReveDistDate As Date) As String
            Return String.Format("{0}:{1}:{2}", Nothing, GetType(InvalidPercentageValueIssue).FullName, ReveDistDate.ToShortDateString())
        End Function

    End Class

    ''' <summary>
    ''' Error for overlapping PREREQ and PREREQ_OR relation periods on one object; it has no Assert,
    ''' so callers add and remove it by key themselves.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidProductRelationSetupIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid product relation set up Issue"
            Message = "PREREQ and PREREQ_OR dates cannot overlap or you cannot define both covering the same period."

        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductRelationSetupIssue).FullName)
        End Function
    End Class


    ''' <summary>
    ''' Error about the minimum entry count for the OR prerequisite type, built with no business
    ''' object. Its key is the constant ":&lt;type full name&gt;:", so it is the same for every
    ''' caller and identifies one issue regardless of which relation triggered it.
    ''' </summary>
    <Serializable()> _
        Public Class InvalidPrequisiteOrSetup
        Inherits IssueBase
        Public Sub New()
            MyBase.New(Nothing)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "PREREQUISTE with OR set up Issue"
            Message = "A minimum of 2 entries are required for PREREQUISTE with OR  relationship type."

        End Sub
        Public Shared Function GetKey() As String
            Return String.Format(":{0}:", GetType(InvalidPrequisiteOrSetup).FullName)
        End Function
    End Class

    <Serializable()> _
    Public Class InvalidParentProductIssue
        Inherits IssueBase
        ''' <summary>
        ''' Dependent-item error built without a business object; the fixed tag passed to the base
        ''' matches the last segment of GetKey.
        ''' </summary>
        Public Sub New(ByVal DependentItem As String)
            MyBase.New(Nothing, "InvalidParentProductIssue")
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Parent Product Issue"
            Dim strMessage As String
            ' "Related Product" gets a checklist about the related product's status, validation
            ' and expiry; any other DependentItem gets the four-point parent-product checklist.
            ' Both put each point on its own line.
            If TCF.StringsEqual(DependentItem, "Related Product") Then
                strMessage = String.Format("{0}  can not be added at this time. Verify the following:{1}- Related product is Active.{1}- Related product has been Validated.{1}- Related product expires in future.", DependentItem, Environment.NewLine)
            Else
                strMessage = DependentItem + " can not be added at this time. Verify the following:" + vbCrLf _
                    + "- Parent product is Active." + vbCrLf _
                    + "- Parent Product Available Date is Less than or equal to the Current Date. " + vbCrLf _
                    + "- Parent product has been Validated." + vbCrLf _
                    + "- Parent product Expiration date is grerater than today."
            End If
            Message = strMessage

        End Sub
        Public Shared Function GetKey() As String
            ' Constant key ":<type full name>:InvalidParentProductIssue", mirroring the Nothing
            ' object and tag given to the base constructor.
            Return String.Format(":{0}:{1}", GetType(InvalidParentProductIssue).FullName, "InvalidParentProductIssue")
        End Function
    End Class

    ''' <summary>
    ''' Error with a fixed message about an invalid currency code, keyed per object like most issues
    ''' here.
    ''' </summary>
    <Serializable()> _
     Public Class InvalidCurrencyCode
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Currency As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Currency Code Issue"
            Message = "Invalid currency code entered."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCurrencyCode).FullName)
        End Function
    End Class
    <Serializable()>
    Public Class AmbigiousProductIssue
        Inherits IssueBase
        ''' <summary>
        ''' Raised when one product code matches several products. The code appears in the message
        ''' but not in the key, so every instance shares the constant key ":&lt;type full
        ''' name&gt;:AmbigiousProductIssue".
        ''' </summary>
        Public Sub New(ByVal ProductCode As String)
            MyBase.New(Nothing, "AmbigiousProductIssue")
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Ambigious Product Issue"
            Message = "There are multiple products for the product code " & ProductCode & ". Require parent product to determine product"
        End Sub
        Public Shared Function GetKey() As String
            Return String.Format(":{0}:{1}", GetType(AmbigiousProductIssue).FullName, "AmbigiousProductIssue")
        End Function
    End Class

    <Serializable()>
    Public Class InvalidSubsystemIssue
        Inherits IssueBase
        ''' <summary>
        ''' Uses Information severity, unlike the Error issues around it; the subsystem name is only
        ''' spliced into the message.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, Subsystem As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Information
            ResponseRequired = False
            Caption = "InvalidSubsystemIssue"
            Message = Subsystem + " is not a valid subsystem."
        End Sub
        ''' <summary>
        ''' Toggle with a Contains check before removal; the Subsystem text is used only when the
        ''' issue is added.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, Subsystem As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidSubsystemIssue(BusinessObject, Subsystem))
            Else
                Dim Key = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubsystemIssue).FullName)
        End Function
    End Class

    <Serializable()> _
Public Class DependencyIssue
        Inherits IssueBase
        ''' <summary>
        ''' Parent comes first in the parameter list but second in the text, so Parent "Product" and
        ''' Child "Pricing" give "Pricing cannot be created without Product".
        ''' </summary>
        Public Sub New(ByVal Parent As String, ByVal Child As String, ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Dependency Issue"
            Message = Child + " cannot be created without " + Parent
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DependencyIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error for conflicting or overlapping date definitions on one object, with a fixed message.
    ''' </summary>
    <Serializable()> _
            Public Class InvalidDateSetupIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid date set up issue"
            Message = "Date definitions are not properly set up, there could be conflicting/overlapping dates. Please correct the dates and save."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDateSetupIssue).FullName)
        End Function
        ''' <summary>
        ''' Adds on true and clears on false; removal happens only when Contains reports the key, so
        ''' clearing an absent issue does nothing here.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateSetupIssue(BusinessObject))
            Else
                Dim Key = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Date error with two constructors, one choosing fixed text from an InvalidDateissueType value
    ''' and one taking a property name and free text. Both share the per-object key, so an object
    ''' holds one InvalidDateIssue entry whichever form raised it.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal IssueType As InvalidDateissueType)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Date Issue"
            ' Maps each enum value to its own message. There is no Case Else, so a value not
            ' listed leaves Message at whatever the base set.
            Select Case IssueType
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidEndDate
                    Message = "Date cannot be greater than end date"
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidBeginDate
                    Message = "Date has to be greater than the previously defined begin date."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidBeginDateLessThanProductAvailableDate
                    Message = "Date cannot be less than the product availability date."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidIncDateOverlap
                    Message = "Date has to be greater than the previous end date ."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidRelBeginDate
                    Message = "Date has to be greater than parent availability date ."
                Case ProductInfoEnumerations.InvalidDateissueType.IncomeEndDateLessThanBeginDate
                    Message = "End date cannot be less than begin date.."
                Case ProductInfoEnumerations.InvalidDateissueType.IncomeEndDateGreaterThanExpiryDate
                    Message = "End date cannot be greater than product expiry date.."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidPriceBeginDate
                    Message = "Date has to be greater than the price begin date."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidBeginDateIssue
                    Message = "Begin Date is not valid."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidDateIssue
                    Message = "End Date is not valid."
                Case ProductInfoEnumerations.InvalidDateissueType.InvalidValidThruDateIssue
                    Message = "Please provide the price Valid Thru date to display on the web."

                Case ProductInfoEnumerations.InvalidDateissueType.PreOrderAvailableDate
                    Message = "Pre-Order Available Date cannot be earlier than the product Available Date."
            End Select
            ' Writes the chosen text through the base class's Message property.
            MyBase.Message = Message
        End Sub
        ''' <summary>
        ''' The Message parameter shadows the Message property inside this constructor, so the
        ''' caller's text goes straight to the base constructor, together with Error severity and
        ''' True in the fifth optional slot.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , True, Message)
            ' Caption is derived from the property name, e.g. PropertyName "EndDate" gives
            ' "Invalid EndDate".
            Me.Caption = String.Format("Invalid {0}", PropertyName)
        End Sub
        ''' <summary>
        ''' Both constructors' issues land under this one key, so asserting a different date problem
        ''' on the same object reuses the same slot.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDateIssue).FullName)
        End Function
        ''' <summary>
        ''' Enum-based toggle. A true Expression builds the message from DateIssueType, and a false
        ''' one removes the stored issue only when Contains finds the key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal DateIssueType As ProductInfoEnumerations.InvalidDateissueType)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, DateIssueType))
            Else
                Dim Key = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Free-text toggle: it adds the property-named variant, and on false calls Remove directly
        ''' without first checking Contains.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal PropertyName As String, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateIssue(BusinessObject, PropertyName, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error naming an account missing from the general ledger master, e.g. Account "4000" gives
    ''' "4000 not available in the general ledger account master."
    ''' </summary>
    <Serializable()> _
    Public Class GLAccountNotFoundIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Account As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "GL Account Not Found Issue"
            Message = Account + " not available in the general ledger account master."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(GLAccountNotFoundIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error stating the required account type, e.g. Account "4000" and AccountType "Revenue" give
    ''' "4000 has to be of type Revenue and must be active."
    ''' </summary>
    <Serializable()> _
    Public Class InvalidAccountIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Account As String, ByVal AccountType As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Account Issue"
            Message = Account + " has to be of type " + AccountType + " and must be active."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAccountIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Warning rather than Error: an account missing from a subsystem's revenue-account pairs, with
    ''' both account and subsystem named in the text.
    ''' </summary>
    <Serializable()> _
    Public Class RevenueAccountPairNotFoundIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Account As String, ByVal Subsystem As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Revenue Account Pair Not Found Issue"
            Message = Account + " not available in the Revenue account pairs defined for " + Subsystem + " subsystem."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RevenueAccountPairNotFoundIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error for a duplicate pair, naming both the revenue and the deferred revenue account in the
    ''' message.
    ''' </summary>
    <Serializable()> _
    Public Class RevenueAccountPairExistsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal RevenueAccount As String, ByVal DeferedAccount As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Revenue Account Pair Exists Issue"
            Message = "Revenue Account - " + RevenueAccount + " and Deferred Revenue Account - " + DeferedAccount + " already exists."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RevenueAccountPairExistsIssue).FullName)
        End Function
    End Class

    <Serializable()> _
           <ValidationIssue(Message:="Do you want to copy product and revenue accounts of parent product?", Subsystem:="PRODUCT")> _
    Partial Public Class CopyAccountsIssue
        Inherits YesNoIssue
        ''' <summary>
        ''' Yes/no question asking whether to copy the parent product's accounts. The base is given
        ''' an empty string and the text is then set on Message, matching the text on the class's
        ''' ValidationIssue attribute.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Do you want to copy product and revenue accounts of parent product?"
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CopyAccountsIssue).FullName)
        End Function
        ''' <summary>
        ''' Toggles the question: true adds a new prompt and false clears any pending one through
        ''' GetKey, without a Contains check.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CopyAccountsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error on the master product flag for the listed product types, built through the base
    ''' constructor's optional parameters with Error severity third and the message sixth.
    ''' </summary>
    <Serializable()> _
    Public Class MasterProductFlagIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Master Product Flag must be 'N' for Product type 'CAC' and 'A'.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MasterProductFlagIssue).FullName)
        End Function
        ''' <summary>
        ''' Adds the flag issue when the rule's condition holds and clears it by key otherwise.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MasterProductFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error on the available-to-orders flag for the CAC product type, using the same
    ''' optional-argument base call as the master-flag issue.
    ''' </summary>
    <Serializable()> _
    Public Class AvailableToOrdersFlagIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Available To Orders Flag must be 'N' for Product type 'CAC'.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AvailableToOrdersFlagIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AvailableToOrdersFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Error raised when revenue accounts are defined for a cancelled or discontinued product; the
    ''' inactive-product check itself belongs to the caller.
    ''' </summary>
    <Serializable()> _
    Public Class RevenueAccountCanNotBeAddedToInActiveProductIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Revenue Accounts cannot be defined for cancelled/discontinued product.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RevenueAccountCanNotBeAddedToInActiveProductIssue).FullName)
        End Function
        ''' <summary>
        ''' Standard add-or-remove toggle keyed on the object's Guid and this type name.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New RevenueAccountCanNotBeAddedToInActiveProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error for a duplicate language text, e.g. Language "FR" gives "Text for language FR already
    ''' exists."
    ''' </summary>
    <Serializable()> _
    Public Class LanguageExistsIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, Language As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Language Exists Issue"
            Message = "Text for language " + Language + " already exists."
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(LanguageExistsIssue).FullName)
        End Function
        ''' <summary>
        ''' The language code matters only when adding; removal clears the single per-object key
        ''' regardless of which language caused it.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Language As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New LanguageExistsIssue(BusinessObject, Language))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
       Public Class InvalidDiscountSetUpIssue
        Inherits IssueBase
        ''' <summary>
        ''' MinValue defaults to 0, so ColumnName "Price" alone gives "Price has to have a value
        ''' greater than 0", while MinValue 5 gives "Price has to have a value greater than 5".
        ''' String.Concat turns the Integer into text.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ColumnName As String, Optional MinValue As Integer = 0)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Discount Set Up Issue"
            Message = String.Concat(ColumnName, " has to have a value greater than ", MinValue)
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDiscountSetUpIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' Error blocking edits to a discount that is already in use, apart from the few fields listed
    ''' in the message.
    ''' </summary>
    <Serializable()> _
          Public Class DiscountNoUpdateAllowedIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "No Update Allowed Issue"
            Message = "Discount already used, No updates allowed except for Description, Active Flag, Valid Thru Date. Also Valid Thru Date can only be updated with date greater than current date."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DiscountNoUpdateAllowedIssue).FullName)
        End Function
        ''' <summary>
        ''' Adds the lock issue on true and removes it by key on false; which fields changed is
        ''' decided by the caller before Expression is passed in.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DiscountNoUpdateAllowedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Error requiring the effective end date to be later than the current date; the date
    ''' comparison is done by the caller and arrives as Expression.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidEffectiveEndDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Effective End Date Issue"
            Message = "Effective End Date has to have a value greater than Current Date"
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEffectiveEndDateIssue).FullName)
        End Function
        ''' <summary>
        ''' Same toggle as above, so the issue disappears once the caller's check passes again.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEffectiveEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
