' Exposes the stored columns of one order detail as typed properties, each reading through the
' inherited Getter and writing through the inherited Setter by a column-name string, so
' BusinessObject holds the values and this class only names and types them. Most properties also
' implement the matching IOrderDetail member, so callers working through the interface reach the
' same storage. Each code-valued column has a String companion that reads the same column with
' Getter's extra True argument. Setting that companion turns the text into an ICode through the
' current code object's List lookup and ToCodeObject, then assigns it through the code property,
' so the write still ends in Setter. The audit and concurrency columns at the end have getters
' only, so no member here writes them.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExtensionMethods
Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderDetail

#Region " Definitions "


    ''' <summary>
    ''' The string passed to Getter and Setter is the storage key. Renaming the property alone
    ''' leaves storage untouched, while changing the string changes which stored value is read and
    ''' written.
    ''' </summary>
    Public Overridable Property OrderQuantity As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderQuantity
        Get
            ' If Getter yields Nothing, the property returns 0, because Long is a value type. A 0
            ' here therefore reads the same as an explicitly stored zero.
            Return Getter("OrderQuantity")
        End Get
        Set(ByVal Value As Long)
            ' Writes under "OrderQuantity", the exact key the getter reads. The two strings must
            ' stay identical or reads and writes would reach different columns.
            Setter("OrderQuantity", Value)
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps exact base-ten values, so a price of 19.99 times a quantity of 3 gives exactly
    ''' 59.97 with no binary rounding. No arithmetic between these amount columns happens in this
    ''' class.
    ''' </summary>
    Public Overridable Property BaseUnitPrice As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseUnitPrice
        Get
            Return Getter("BaseUnitPrice")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseUnitPrice", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored under its own key, independent of BaseUnitPrice; setting one does not touch the other
    ''' in these accessors.
    ''' </summary>
    Public Overridable Property BaseUnitPriceTaxable As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseUnitPriceTaxable
        Get
            Return Getter("BaseUnitPriceTaxable")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseUnitPriceTaxable", Value)
        End Set
    End Property

    ''' <summary>
    ''' Only passes the value through, with no check on sign or size. A negative discount, or one
    ''' larger than the price, is accepted at this level.
    ''' </summary>
    Public Overridable Property BaseUnitDiscount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseUnitDiscount
        Get
            Return Getter("BaseUnitDiscount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseUnitDiscount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Set directly rather than computed from quantity, price and discount in this class. Keeping
    ''' it in step with those columns lies with whatever code assigns it.
    ''' </summary>
    Public Overridable Property BaseExtendedAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseExtendedAmount
        Get
            Return Getter("BaseExtendedAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseExtendedAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Plain pass-through to the BaseAdjustment column; no range or sign rule applies in these
    ''' accessors.
    ''' </summary>
    Public Overridable Property BaseAdjustment As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseAdjustment
        Get
            Return Getter("BaseAdjustment")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseAdjustment", Value)
        End Set
    End Property

    ''' <summary>
    ''' If Getter yields Nothing, this returns False, because Boolean is a value type. A False here
    ''' may be either a stored False or no stored value.
    ''' </summary>
    Public Overridable Property TaxableFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.TaxableFlag
        Get
            Return Getter("TaxableFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("TaxableFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Kept beside ActualTaxAmount as a separate column; the accessors never reconcile the two.
    ''' </summary>
    Public Overridable Property BaseTaxAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseTaxAmount
        Get
            Return Getter("BaseTaxAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseTaxAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes only its own key. Changing TaxableFlag or the tax category does not
    ''' recompute this amount in this class.
    ''' </summary>
    Public Overridable Property ActualTaxAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualTaxAmount
        Get
            Return Getter("ActualTaxAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("ActualTaxAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the ICode object itself. Being Overridable matters for TaxCategoryCodeString, whose
    ''' setter assigns through Me.TaxCategoryCode and so runs any subclass override of this setter.
    ''' </summary>
    Public Overridable Property TaxCategoryCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.TaxCategoryCode
        Get
            Return Getter("TaxCategoryCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("TaxCategoryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Not Overridable. Its getter calls Getter on the TaxCategoryCode column directly instead of
    ''' going through the code property, so an override of TaxCategoryCode's getter does not change
    ''' what this string returns.
    ''' </summary>
    Public Property TaxCategoryCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.TaxCategoryCodeString
        Get
            ' Uses the same column key as TaxCategoryCode; the True argument is the only
            ' difference from the code getter, so both properties read one stored value.
            Return Getter("TaxCategoryCode", True)
        End Get
        Set(value As String)
            ' For a text s, TaxCategoryCode.List(s) is evaluated on the code object currently
            ' stored, and ToCodeObject turns the result into an ICode. Assigning that runs the
            ' TaxCategoryCode setter, so the write ends in Setter("TaxCategoryCode", ...). The
            ' existing value therefore takes part in resolving the new one.
            Me.TaxCategoryCode = Me.TaxCategoryCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Same pairing as TaxCategoryCode: the ICode lives in the VATCategoryCode column, and
    ''' VATCategoryCodeString reads and writes that same column.
    ''' </summary>
    Public Overridable Property VATCategoryCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.VATCategoryCode
        Get
            Return Getter("VATCategoryCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("VATCategoryCode", Value)
        End Set
    End Property

    Public Property VATCategoryCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.VATCategoryCodeString
        Get
            Return Getter("VATCategoryCode", True)
        End Get
        Set(value As String)
            ' The text is resolved through the existing VATCategoryCode object's List, then
            ' ToCodeObject, then this class's VATCategoryCode setter. An override of that setter
            ' therefore also handles string assignments.
            Me.VATCategoryCode = Me.VATCategoryCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given, with no scaling or range limit. Whether 12.5 or 0.125 is held
    ''' depends entirely on the caller.
    ''' </summary>
    Public Overridable Property VATPct As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.VATPct
        Get
            Return Getter("VATPct")
        End Get
        Set(ByVal Value As Decimal)
            Setter("VATPct", Value)
        End Set
    End Property

    ''' <summary>
    ''' A String column. Unlike the value-typed columns, a Nothing from Getter stays Nothing here
    ''' instead of becoming a default, so readers must allow for it.
    ''' </summary>
    Public Overridable Property ProductDiscountId As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductDiscountId
        Get
            Return Getter("ProductDiscountId")
        End Get
        Set(ByVal Value As String)
            Setter("ProductDiscountId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Code column whose string companion follows the same List and ToCodeObject path as the other
    ''' code columns.
    ''' </summary>
    Public Overridable Property ShipViaCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipViaCode
        Get
            Return Getter("ShipViaCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ShipViaCode", Value)
        End Set
    End Property

    Public Property ShipViaCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipViaCodeString
        Get
            Return Getter("ShipViaCode", True)
        End Get
        Set(value As String)
            ' The assignment goes through ShipViaCode, so Setter receives the ICode produced by
            ' ToCodeObject, never the raw text.
            Me.ShipViaCode = Me.ShipViaCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property TrackingNumber As String Implements CALNENIX.API.OrderInfo.IOrderDetail.TrackingNumber
        Get
            Return Getter("TrackingNumber")
        End Get
        Set(ByVal Value As String)
            Setter("TrackingNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Base and actual ship amounts are two separate columns; setting one leaves the other
    ''' unchanged here.
    ''' </summary>
    Public Overridable Property BaseShipAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseShipAmount
        Get
            Return Getter("BaseShipAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseShipAmount", Value)
        End Set
    End Property

    Public Overridable Property ActualShipAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualShipAmount
        Get
            Return Getter("ActualShipAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("ActualShipAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Assigned directly, not summed from the extended, tax and ship amounts within this class.
    ''' </summary>
    Public Overridable Property BaseTotalAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseTotalAmount
        Get
            Return Getter("BaseTotalAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseTotalAmount", Value)
        End Set
    End Property

    Public Overridable Property ActualTotalAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualTotalAmount
        Get
            Return Getter("ActualTotalAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("ActualTotalAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Independent column; setting it does not alter any total or other amount in these accessors.
    ''' </summary>
    Public Overridable Property BaseCancellationAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseCancellationAmount
        Get
            Return Getter("BaseCancellationAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseCancellationAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Xrate and XrateDate are separate columns. Setting Xrate does not stamp XrateDate, so a
    ''' caller that changes one decides whether to change the other.
    ''' </summary>
    Public Overridable Property Xrate As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.Xrate
        Get
            Return Getter("Xrate")
        End Get
        Set(ByVal Value As Decimal)
            Setter("Xrate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so if Getter yields Nothing this returns the default Date, midnight on
    ''' 1 January of year 1, rather than Nothing.
    ''' </summary>
    Public Overridable Property XrateDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.XrateDate
        Get
            Return Getter("XrateDate")
        End Get
        Set(ByVal Value As Date)
            Setter("XrateDate", Value)
        End Set
    End Property

    Public Overridable Property Comments As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Comments
        Get
            Return Getter("Comments")
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from Comments; nothing in these accessors ties the flag to whether
    ''' Comments holds any text.
    ''' </summary>
    Public Overridable Property CommentsOnInvoiceFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.CommentsOnInvoiceFlag
        Get
            Return Getter("CommentsOnInvoiceFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("CommentsOnInvoiceFlag", Value)
        End Set
    End Property

    Public Overridable Property Description As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Description
        Get
            Return Getter("Description")
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    ''' <summary>
    ''' InitialBeginDate, CycleBeginDate and CycleEndDate are written independently. These setters
    ''' enforce no ordering such as begin before end.
    ''' </summary>
    Public Overridable Property InitialBeginDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.InitialBeginDate
        Get
            Return Getter("InitialBeginDate")
        End Get
        Set(ByVal Value As Date)
            Setter("InitialBeginDate", Value)
        End Set
    End Property

    Public Overridable Property CycleBeginDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.CycleBeginDate
        Get
            Return Getter("CycleBeginDate")
        End Get
        Set(ByVal Value As Date)
            Setter("CycleBeginDate", Value)
        End Set
    End Property

    Public Overridable Property CycleEndDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.CycleEndDate
        Get
            Return Getter("CycleEndDate")
        End Get
        Set(ByVal Value As Date)
            Setter("CycleEndDate", Value)
        End Set
    End Property

    Public Overridable Property RenewalCreatedFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RenewalCreatedFlag
        Get
            Return Getter("RenewalCreatedFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("RenewalCreatedFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Typed Integer rather than Long. A stored value outside the Integer range, such as
    ''' 3000000000, would raise an OverflowException when converted on return.
    ''' </summary>
    Public Overridable Property RenewalNoticeCount As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.RenewalNoticeCount
        Get
            Return Getter("RenewalNoticeCount")
        End Get
        Set(ByVal Value As Integer)
            Setter("RenewalNoticeCount", Value)
        End Set
    End Property

    ''' <summary>
    ''' ARAccount and PplAccount are plain strings; no format or length check is applied here.
    ''' </summary>
    Public Overridable Property ARAccount As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ARAccount
        Get
            Return Getter("ARAccount")
        End Get
        Set(ByVal Value As String)
            Setter("ARAccount", Value)
        End Set
    End Property

    Public Overridable Property PplAccount As String Implements CALNENIX.API.OrderInfo.IOrderDetail.PplAccount
        Get
            Return Getter("PplAccount")
        End Get
        Set(ByVal Value As String)
            Setter("PplAccount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Start and end issue numbers are separate Long columns. Neither setter checks that StartIssue
    ''' is not greater than EndIssue.
    ''' </summary>
    Public Overridable Property StartIssue As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.StartIssue
        Get
            Return Getter("StartIssue")
        End Get
        Set(ByVal Value As Long)
            Setter("StartIssue", Value)
        End Set
    End Property

    Public Overridable Property EndIssue As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.EndIssue
        Get
            Return Getter("EndIssue")
        End Get
        Set(ByVal Value As Long)
            Setter("EndIssue", Value)
        End Set
    End Property

    ''' <summary>
    ''' The supplement range mirrors the issue range: two independent Long columns with no relation
    ''' enforced between them.
    ''' </summary>
    Public Overridable Property StartSupplement As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.StartSupplement
        Get
            Return Getter("StartSupplement")
        End Get
        Set(ByVal Value As Long)
            Setter("StartSupplement", Value)
        End Set
    End Property

    Public Overridable Property EndSupplement As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.EndSupplement
        Get
            Return Getter("EndSupplement")
        End Get
        Set(ByVal Value As Long)
            Setter("EndSupplement", Value)
        End Set
    End Property

    Public Overridable Property BackIssuesFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.BackIssuesFlag
        Get
            Return Getter("BackIssuesFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("BackIssuesFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' ICode column; RecognitionStatusCodeString reads the same column with Getter's True argument
    ''' and writes it back through this property.
    ''' </summary>
    Public Overridable Property RecognitionStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.RecognitionStatusCode
        Get
            Return Getter("RecognitionStatusCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RecognitionStatusCode", Value)
        End Set
    End Property

    Public Property RecognitionStatusCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.RecognitionStatusCodeString
        Get
            Return Getter("RecognitionStatusCode", True)
        End Get
        Set(value As String)
            ' Resolved through the current RecognitionStatusCode object's List and ToCodeObject,
            ' so the stored ICode, not the text, reaches Setter.
            Me.RecognitionStatusCode = Me.RecognitionStatusCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Returns the default Date if Getter yields Nothing, like the other Date columns.
    ''' </summary>
    Public Overridable Property GraceDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.GraceDate
        Get
            Return Getter("GraceDate")
        End Get
        Set(ByVal Value As Date)
            Setter("GraceDate", Value)
        End Set
    End Property

    Public Overridable Property InvoiceMethodCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.InvoiceMethodCode
        Get
            Return Getter("InvoiceMethodCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("InvoiceMethodCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike most string companions, this one has no Implements clause, so it is reachable only
    ''' through the OrderDetail type, not through IOrderDetail. Its get and set still work on the
    ''' InvoiceMethodCode column like the others.
    ''' </summary>
    Public Property InvoiceMethodCodeString As String
        Get
            Return Getter("InvoiceMethodCode", True)
        End Get
        Set(value As String)
            Me.InvoiceMethodCode = Me.InvoiceMethodCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property InvoicePrintDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.InvoicePrintDate
        Get
            Return Getter("InvoicePrintDate")
        End Get
        Set(ByVal Value As Date)
            Setter("InvoicePrintDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean pass-through; like the other flags, it reads as False when no value is stored.
    ''' </summary>
    Public Overridable Property InvoicePostedFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.InvoicePostedFlag
        Get
            Return Getter("InvoicePostedFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("InvoicePostedFlag", Value)
        End Set
    End Property

    Public Overridable Property ManualDiscountFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ManualDiscountFlag
        Get
            Return Getter("ManualDiscountFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("ManualDiscountFlag", Value)
        End Set
    End Property

    Public Overridable Property ShippingProcessId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.ShippingProcessId
        Get
            Return Getter("ShippingProcessId")
        End Get
        Set(ByVal Value As Long)
            Setter("ShippingProcessId", Value)
        End Set
    End Property

    Public Overridable Property AlwaysRenewFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.AlwaysRenewFlag
        Get
            Return Getter("AlwaysRenewFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("AlwaysRenewFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Held as Long; as with the other Long columns, a Nothing from Getter reads as 0.
    ''' </summary>
    Public Overridable Property RMANumber As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.RMANumber
        Get
            Return Getter("RMANumber")
        End Get
        Set(ByVal Value As Long)
            Setter("RMANumber", Value)
        End Set
    End Property

    Public Overridable Property ShipDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipDate
        Get
            Return Getter("ShipDate")
        End Get
        Set(ByVal Value As Date)
            Setter("ShipDate", Value)
        End Set
    End Property

    Public Overridable Property ProrateFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ProrateFlag
        Get
            Return Getter("ProrateFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("ProrateFlag", Value)
        End Set
    End Property

    Public Overridable Property DuesScheduleId As String Implements CALNENIX.API.OrderInfo.IOrderDetail.DuesScheduleId
        Get
            Return Getter("DuesScheduleId")
        End Get
        Set(ByVal Value As String)
            Setter("DuesScheduleId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Campaign, Fund and Appeal are stored as plain strings, not ICode values, so they have no
    ''' string companion and no List lookup.
    ''' </summary>
    Public Overridable Property Campaign As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Campaign
        Get
            Return Getter("Campaign")
        End Get
        Set(ByVal Value As String)
            Setter("Campaign", Value)
        End Set
    End Property

    Public Overridable Property Fund As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Fund
        Get
            Return Getter("Fund")
        End Get
        Set(ByVal Value As String)
            Setter("Fund", Value)
        End Set
    End Property

    Public Overridable Property Appeal As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Appeal
        Get
            Return Getter("Appeal")
        End Get
        Set(ByVal Value As String)
            Setter("Appeal", Value)
        End Set
    End Property

    ''' <summary>
    ''' Although the name lacks a Code suffix, this is an ICode column and gets the same string
    ''' companion treatment.
    ''' </summary>
    Public Overridable Property SolicitorTeam As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.SolicitorTeam
        Get
            Return Getter("SolicitorTeam")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("SolicitorTeam", Value)
        End Set
    End Property

    ''' <summary>
    ''' Like InvoiceMethodCodeString, this has no Implements clause and is reachable only through
    ''' the class type; it reads and writes the SolicitorTeam column.
    ''' </summary>
    Public Property SolicitorTeamString As String
        Get
            Return Getter("SolicitorTeam", True)
        End Get
        Set(value As String)
            Me.SolicitorTeam = Me.SolicitorTeam.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The solicitor is referenced by two columns, this String and the Integer
    ''' SolicitorSubCustomer. Each setter writes only its own column, so setting one leaves the
    ''' other as it was.
    ''' </summary>
    Public Overridable Property SolicitorMasterCustomer As String Implements CALNENIX.API.OrderInfo.IOrderDetail.SolicitorMasterCustomer
        Get
            Return Getter("SolicitorMasterCustomer")
        End Get
        Set(ByVal Value As String)
            Setter("SolicitorMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' Integer-typed, so a stored value beyond the Integer range would overflow on conversion, as
    ''' with RenewalNoticeCount.
    ''' </summary>
    Public Overridable Property SolicitorSubCustomer As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.SolicitorSubCustomer
        Get
            Return Getter("SolicitorSubCustomer")
        End Get
        Set(ByVal Value As Integer)
            Setter("SolicitorSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property AppealActivityCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.AppealActivityCode
        Get
            Return Getter("AppealActivityCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AppealActivityCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Another companion with no Implements clause. Its setter resolves text through
    ''' AppealActivityCode's List and stores the resulting ICode.
    ''' </summary>
    Public Property AppealActivityCodeString As String
        Get
            Return Getter("AppealActivityCode", True)
        End Get
        Set(value As String)
            Me.AppealActivityCode = Me.AppealActivityCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OriginalShipAddressId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.OriginalShipAddressId
        Get
            Return Getter("OriginalShipAddressId")
        End Get
        Set(ByVal Value As Long)
            Setter("OriginalShipAddressId", Value)
        End Set
    End Property

    Public Overridable Property OriginalShipAddressTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.OriginalShipAddressTypeCode
        Get
            Return Getter("OriginalShipAddressTypeCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OriginalShipAddressTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' No Implements clause; the text is converted through the current OriginalShipAddressTypeCode
    ''' object's List and ToCodeObject before being stored.
    ''' </summary>
    Public Property OriginalShipAddressTypeCodeString As String
        Get
            Return Getter("OriginalShipAddressTypeCode", True)
        End Get
        Set(value As String)
            Me.OriginalShipAddressTypeCode = Me.OriginalShipAddressTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AllowPaymentFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.AllowPaymentFlag
        Get
            Return Getter("AllowPaymentFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("AllowPaymentFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from OrderQuantity; these accessors do not keep ReturnedQuantity at or below
    ''' OrderQuantity.
    ''' </summary>
    Public Overridable Property ReturnedQuantity As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.ReturnedQuantity
        Get
            Return Getter("ReturnedQuantity")
        End Get
        Set(ByVal Value As Long)
            Setter("ReturnedQuantity", Value)
        End Set
    End Property

    Public Overridable Property RenewToCCFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RenewToCCFlag
        Get
            Return Getter("RenewToCCFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("RenewToCCFlag", Value)
        End Set
    End Property

    Public Overridable Property ManualShipFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ManualShipFlag
        Get
            Return Getter("ManualShipFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("ManualShipFlag", Value)
        End Set
    End Property

    Public Overridable Property PayFrequencyCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.PayFrequencyCode
        Get
            Return Getter("PayFrequencyCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PayFrequencyCode", Value)
        End Set
    End Property

    Public Property PayFrequencyCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.PayFrequencyCodeString
        Get
            Return Getter("PayFrequencyCode", True)
        End Get
        Set(value As String)
            ' Assigns through PayFrequencyCode, so an override of that Overridable setter also
            ' receives string assignments.
            Me.PayFrequencyCode = Me.PayFrequencyCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AutoPayMethodCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.AutoPayMethodCode
        Get
            Return Getter("AutoPayMethodCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AutoPayMethodCode", Value)
        End Set
    End Property

    Public Property AutoPayMethodCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.AutoPayMethodCodeString
        Get
            Return Getter("AutoPayMethodCode", True)
        End Get
        Set(value As String)
            ' Same path as the other code strings: List on the stored AutoPayMethodCode object,
            ' then ToCodeObject, then the code setter.
            Me.AutoPayMethodCode = Me.AutoPayMethodCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The audit columns from here on have no setter, so neither callers nor the string companions
    ''' can change them through this class. Their values come only from what BusinessObject already
    ''' holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderDetail.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    ''' <summary>
    ''' Returns the default Date when Getter yields Nothing, as with the other Date columns.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    ''' <summary>
    ''' Read-only like AddedOn; a value-type default stands in if no value is stored.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Read-only, so callers see whatever value the object already holds. Being Long, a Nothing
    ''' from Getter reads as 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

#End Region

End Class
End Namespace
