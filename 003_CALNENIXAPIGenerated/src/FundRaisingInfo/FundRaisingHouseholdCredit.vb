' Represents one fund-raising household credit record as a business object whose values are held
' by the base class and read or written by name through Getter and Setter. Typed properties cast
' each stored value to their declared type, so a Nothing read into a value type becomes that
' type's default. Each coded field has an ICode property and a String companion: the companion
' reads the same name through the two-argument Getter, and it writes by resolving text through the
' code's List. A few values live in Friend fields beside the stored data. A shared method returns
' the bindable property descriptors in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances go
    ''' through .NET runtime serialization. The Description attribute gives component-model tools
    ''' display text for the type.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Fund Raising Household Credit")> _
    Public Class FundRaisingHouseholdCredit
        Inherits BusinessObject
        Implements IFundRaisingHouseholdCredit

        ''' <summary>
        ''' Kept outside the values reached through Getter and Setter. Because it is Friend, only
        ''' code in this assembly can assign it, and this class never writes it after the
        ''' initializer, so CreditRecipientName reads as an empty string until such code does.
        ''' </summary>
        Friend _CreditRecipientName As String = String.Empty
        ''' <summary>
        ''' Backs SoftCreditFlag directly instead of going through Setter, so changing it does not
        ''' touch the stored values, and it starts as False.
        ''' </summary>
        Friend _SoftCreditFlag As Boolean
        ''' <summary>
        ''' Like _CreditRecipientName, this is Friend and never assigned in this class, so
        ''' OrderLineNumberString returns an empty string unless other assembly code sets it. It is
        ''' separate from the Integer OrderLineNumber.
        ''' </summary>
        Friend _OrderLineNumberString As String = String.Empty
        ''' <summary>
        ''' Friend backing value for the read-only ProductTypeDescription, and empty by default. It
        ''' is independent of the stored ProductTypeCode.
        ''' </summary>
        Friend _ProductTypeDescription As String = String.Empty

        ''' <summary>
        ''' Runs the base parameterless constructor implicitly and attaches no container, row or
        ''' schema.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object is tied to the collection without an
            ' existing DataRow.
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Hands the base class both the owning collection and an existing DataRow.
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object from a schema alone, with no container or row.
            MyBase.new(Schema)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Has the signature that .NET deserialization calls for ISerializable types. All
            ' restoring is left to the base constructor, and the Friend fields above are not
            ' handled here.
            MyBase.New(info, context)
        End Sub
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the type of the collection that holds these objects, not a collection
                ' instance.
                Return GetType(FundRaisingHouseholdCredits)
            End Get
        End Property
        ''' <summary>
        ''' Browsable(False) hides this from property grids. If Getter returns Nothing, VB's CType
        ''' turns it into 0 for a Long rather than failing.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable Property FundRaisingHouseholdCreditId() As Long Implements IFundRaisingHouseholdCredit.FundRaisingHouseholdCreditId
            Get
                Return CType(Getter("FundRaisingHouseholdCreditId"), long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingHouseholdCreditId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CType of a Nothing value to String stays Nothing, so string properties like this can
        ''' return Nothing rather than an empty string.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property OrganizationId() As String Implements IFundRaisingHouseholdCredit.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingHouseholdCredit.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Holds only the household's id string. The related household object comes from
        ''' HouseholdInfo further down.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property CustomerHouseholdId() As String Implements IFundRaisingHouseholdCredit.CustomerHouseholdId
            Get
                Return CType(Getter("CustomerHouseholdId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CustomerHouseholdId", Value)
            End Set
        End Property
        ''' <summary>
        ''' A Nothing value from Getter comes back as DateTime.MinValue, so callers cannot tell an
        ''' unset date from that value.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property TransactionDate() As System.DateTime Implements IFundRaisingHouseholdCredit.TransactionDate
            Get
                Return CType(Getter("TransactionDate"), System.DateTime)
            End Get
            Set(ByVal Value As System.DateTime)
                Setter("TransactionDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Reads as False when the stored value is Nothing, the same default that SoftCreditFlag's
        ''' field has.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property ManualCreditFlag() As Boolean Implements IFundRaisingHouseholdCredit.ManualCreditFlag
            Get
                Return CType(Getter("ManualCreditFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ManualCreditFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' A Long, unlike the String ids above. ProductInfo and FndProductInfo expose the related
        ''' objects.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property ProductId() As long Implements IFundRaisingHouseholdCredit.ProductId
            Get
                Return CType(Getter("ProductId"), long)
            End Get
            Set(ByVal Value As long)
                Setter("ProductId", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property OrderNumber() As String Implements IFundRaisingHouseholdCredit.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property
        ''' <summary>
        ''' Integer line number. The String form in OrderLineNumberString comes from a separate
        ''' field, not from this value.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property OrderLineNumber() As Integer Implements IFundRaisingHouseholdCredit.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property Campaign() As String Implements IFundRaisingHouseholdCredit.Campaign
            Get
                Return CType(Getter("Campaign"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Campaign", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property Fund() As String Implements IFundRaisingHouseholdCredit.Fund
            Get
                Return CType(Getter("Fund"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Fund", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property Appeal() As String Implements IFundRaisingHouseholdCredit.Appeal
            Get
                Return CType(Getter("Appeal"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Appeal", Value)
            End Set
        End Property
        ''' <summary>
        ''' The stored value is cast to ICode, so a value of any other type throws
        ''' InvalidCastException when read.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property AppealActivityCode() As ICode Implements IFundRaisingHouseholdCredit.AppealActivityCode
            Get
                Return CType(Getter("AppealActivityCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AppealActivityCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' A text view of the same stored name. Reading passes True as the second Getter argument
        ''' and casts the result to String, so the String and ICode properties share one value.
        ''' </summary>
        Public Property AppealActivityCodeString() As String Implements IFundRaisingHouseholdCredit.AppealActivityCodeString
            Get
                Return CType(Getter("AppealActivityCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The text is resolved through the List of the code object currently held, then
                ' assigned through the typed property and so through Setter. The property must
                ' already hold an ICode for this lookup to run.
                Me.AppealActivityCode = AppealActivityCode.List(Value).ToCodeObject()
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property SolicitorMasterCustomer() As String Implements IFundRaisingHouseholdCredit.SolicitorMasterCustomer
            Get
                Return CType(Getter("SolicitorMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SolicitorMasterCustomer", Value)
            End Set
        End Property
        ''' <summary>
        ''' Integer, so a Nothing value reads as 0. It is paired with SolicitorMasterCustomer, which
        ''' is a String.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property SolicitorSubCustomer() As Integer Implements IFundRaisingHouseholdCredit.SolicitorSubCustomer
            Get
                Return CType(Getter("SolicitorSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SolicitorSubCustomer", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property Description() As String Implements IFundRaisingHouseholdCredit.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property
        ''' <summary>
        ''' Decimal keeps the amount exact. A Nothing value reads as 0.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property CreditAmount() As Decimal Implements IFundRaisingHouseholdCredit.CreditAmount
            Get
                Return CType(Getter("CreditAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CreditAmount", Value)
            End Set
        End Property
        ''' <summary>
        ''' Like TransactionDate, this returns DateTime.MinValue when no value is stored.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property AckLetterPrintDate() As System.DateTime Implements IFundRaisingHouseholdCredit.AckLetterPrintDate
            Get
                Return CType(Getter("AckLetterPrintDate"), System.DateTime)
            End Get
            Set(ByVal Value As System.DateTime)
                Setter("AckLetterPrintDate", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property AckLetterCode() As ICode Implements IFundRaisingHouseholdCredit.AckLetterCode
            Get
                Return CType(Getter("AckLetterCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckLetterCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Follows the same two-way pattern as AppealActivityCodeString, applied to AckLetterCode.
        ''' </summary>
        Public Property AckLetterCodeString() As String Implements IFundRaisingHouseholdCredit.AckLetterCodeString
            Get
                Return CType(Getter("AckLetterCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The lookup runs through the current AckLetterCode object's List, so that
                ' property must already hold an ICode.
                Me.AckLetterCode = AckLetterCode.List(Value).ToCodeObject()
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property DonorName() As String Implements IFundRaisingHouseholdCredit.DonorName
            Get
                Return CType(Getter("DonorName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DonorName", Value)
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property Comments() As String Implements IFundRaisingHouseholdCredit.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property
        ''' <summary>
        ''' Read-only here, so no code in this class can change it. Any change must come from the
        ''' base class.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingHouseholdCredit.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), long)
            End Get
        End Property

        ''' <summary>
        ''' Another ICode field. Its String companion follows right after.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property RecordTypeCode() As ICode Implements IFundRaisingHouseholdCredit.RecordTypeCode
            Get
                Return CType(Getter("RecordTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RecordTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Reads RecordTypeCode with the True flag, and writes by resolving the text through the
        ''' current RecordTypeCode's List.
        ''' </summary>
        Public Property RecordTypeCodeString() As String Implements IFundRaisingHouseholdCredit.RecordTypeCodeString
            Get
                Return CType(Getter("RecordTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.RecordTypeCode = RecordTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' Typed as ICode despite its name, so it gets a String companion like the other coded
        ''' fields.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property AckStandardLetterId() As ICode Implements IFundRaisingHouseholdCredit.AckStandardLetterId
            Get
                Return CType(Getter("AckStandardLetterId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckStandardLetterId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Writing the string replaces the whole ICode with the object that
        ''' AckStandardLetterId.List(Value).ToCodeObject() returns, and does not change the existing
        ''' one.
        ''' </summary>
        Public Property AckStandardLetterIdString() As String Implements IFundRaisingHouseholdCredit.AckStandardLetterIdString
            Get
                Return CType(Getter("AckStandardLetterId", True), String)
            End Get
            Set(ByVal Value As String)
                Me.AckStandardLetterId = AckStandardLetterId.List(Value).ToCodeObject()
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property SalutationTypeCode() As ICode Implements IFundRaisingHouseholdCredit.SalutationTypeCode
            Get
                Return CType(Getter("SalutationTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("SalutationTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The same pattern again: the text goes through the existing SalutationTypeCode object's
        ''' List before the value is assigned.
        ''' </summary>
        Public Property SalutationTypeCodeString() As String Implements IFundRaisingHouseholdCredit.SalutationTypeCodeString
            Get
                Return CType(Getter("SalutationTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.SalutationTypeCode = SalutationTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property AckLetterSignorCode() As ICode Implements IFundRaisingHouseholdCredit.AckLetterSignorCode
            Get
                Return CType(Getter("AckLetterSignorCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckLetterSignorCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' This String companion reads AckLetterSignorCode with the True flag and writes through
        ''' that code's List.
        ''' </summary>
        Public Property AckLetterSignorCodeString() As String Implements IFundRaisingHouseholdCredit.AckLetterSignorCodeString
            Get
                Return CType(Getter("AckLetterSignorCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.AckLetterSignorCode = AckLetterSignorCode.List(Value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' This and the next three audit properties have no setter here, so this class never writes
        ''' them.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingHouseholdCredit.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IFundRaisingHouseholdCredit.AddedOn
            Get
                Return CType(Getter("AddedOn"), System.DateTime)
            End Get
        End Property
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingHouseholdCredit.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IFundRaisingHouseholdCredit.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), System.DateTime)
            End Get
        End Property
        ''' <summary>
        ''' A plain String property. It is the last name-backed writable value before the
        ''' related-object properties.
        ''' </summary>
        <Enterprise.AutoAssignProperty()> _
            Public Overridable Property SolicitorTeam() As String Implements IFundRaisingHouseholdCredit.SolicitorTeam
            Get
                Return CType(Getter("SolicitorTeam"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SolicitorTeam", Value)
            End Set
        End Property
        ''' <summary>
        ''' The related product is read under the name ProductInfo and cast to the product
        ''' interface. It is hidden from grids and has no setter.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements IFundRaisingHouseholdCredit.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property
        ''' <summary>
        ''' Same pattern: Getter by name, then a cast to the order-detail interface. A stored value
        ''' of the wrong type throws on read.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail Implements IFundRaisingHouseholdCredit.OrderDetailInfo
            Get
                Return CType(Getter("OrderDetailInfo"), CALNENIX.API.OrderInfo.IOrderDetail)
            End Get
        End Property
        ''' <summary>
        ''' Typed as the standard-letter interface and separate from AckStandardLetterId, which
        ''' holds an ICode.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements IFundRaisingHouseholdCredit.LetterInfo
            Get
                Return CType(Getter("LetterInfo"), CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
            End Get
        End Property
        ''' <summary>
        ''' The related appeal object. The Appeal property above holds only the String value.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal Implements IFundRaisingHouseholdCredit.AppealInfo
            Get
                Return CType(Getter("AppealInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
            End Get
        End Property
        ''' <summary>
        ''' The related campaign object, alongside the Campaign string.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements IFundRaisingHouseholdCredit.CampaignInfo
            Get
                Return CType(Getter("CampaignInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            End Get
        End Property
        ''' <summary>
        ''' The related fund object, alongside the Fund string.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements IFundRaisingHouseholdCredit.FundInfo
            Get
                Return CType(Getter("FundInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            End Get
        End Property
        ''' <summary>
        ''' Returns a fund-raising product interface, a different type from the one ProductInfo
        ''' returns, even though both relate to a product.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Overridable ReadOnly Property FndProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct Implements IFundRaisingHouseholdCredit.FndProductInfo
            Get
                Return CType(Getter("FndProductInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingProduct)
            End Get
        End Property
        ''' <summary>
        ''' Returns the Friend field, not a value from Getter, so it is not part of the values
        ''' stored through Setter.
        ''' </summary>
        Public Overridable ReadOnly Property CreditRecipientName() As String Implements IFundRaisingHouseholdCredit.CreditRecipientName
            Get
                Return _CreditRecipientName
            End Get
        End Property

        ''' <summary>
        ''' This is the only writable property that bypasses Setter. Assignments change just the
        ''' field.
        ''' </summary>
        Public Overridable Property SoftCreditFlag() As Boolean Implements IFundRaisingHouseholdCredit.SoftCreditFlag
            Get
                Return _SoftCreditFlag
            End Get
            Set(ByVal value As Boolean)
                _SoftCreditFlag = value
            End Set
        End Property
        ''' <summary>
        ''' Hidden from grids. It casts the value stored under HouseholdInfo to the customer
        ''' household interface.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property HouseholdInfo() As CALNENIX.API.CustomerInfo.ICustomerHousehold Implements IFundRaisingHouseholdCredit.HouseholdInfo
            Get
                Return CType(Getter("HouseholdInfo"), CALNENIX.API.CustomerInfo.ICustomerHousehold)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend string field and is never derived from OrderLineNumber. For example,
        ''' OrderLineNumber may be 3 while this still returns an empty string.
        ''' </summary>
        Public Overridable ReadOnly Property OrderLineNumberString() As String Implements IFundRaisingHouseholdCredit.OrderLineNumberString
            Get
                Return _OrderLineNumberString
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field, which no code in this class computes from ProductTypeCode.
        ''' </summary>
        Public Overridable ReadOnly Property ProductTypeDescription() As String Implements IFundRaisingHouseholdCredit.ProductTypeDescription
            Get
                Return _ProductTypeDescription
            End Get
        End Property

        ''' <summary>
        ''' Stored as a plain String rather than an ICode, so it has no String companion and no List
        ''' lookup.
        ''' </summary>
        Public Overridable Property ProductTypeCode() As String Implements IFundRaisingHouseholdCredit.ProductTypeCode
            Get
                Return CType(Getter("ProductTypeCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Shared and declared Overloads, so it is called on the type rather than on an instance.
        ''' It returns descriptors for the bindable properties in a set order.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Finds the API type mapped to the interface, keeps only properties marked
            ' Bindable(True), and sorts them. PropertyDescriptorCollection.Sort puts the listed
            ' names first in the order given and the rest after them in the collection's default
            ' order. For example, if SoftCreditFlag is bindable it comes after ProductTypeCode,
            ' because it is not in the list.
            Return Global.App.TypeCache.GetProperties( _
                               Global.App.GetAPITypeForInterface(GetType(IFundRaisingHouseholdCredit)), _
                               New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}) _
            .Sort(New String() {"FundRaisingHouseholdCreditId", _
                                "OrganizationId", _
                                "OrganizationUnitId", _
                                "CustomerHouseholdId", _
                                "TransactionDate", _
                                "ManualCreditFlag", _
                                "ProductId", _
                                "OrderNumber", _
                                "OrderLineNumber", _
                                "Campaign", _
                                "Fund", _
                                "Appeal", _
                                "AppealActivityCode", _
                                "SolicitorMasterCustomer", _
                                "SolicitorSubCustomer", _
                                "Description", _
                                "CreditAmount", _
                                "AckLetterPrintDate", _
                                "AckLetterCode", _
                                "DonorName", _
                                "Comments", _
                                "ConcurrencyId", _
                                "RecordTypeCode", _
                                "AckStandardLetterId", _
                                "SalutationTypeCode", _
                                "AckLetterSignorCode", _
                                "AddedBy", _
                                "AddedOn", _
                                "ChangedBy", _
                                "ChangedOn", _
                                "SolicitorTeam", _
                                "ProductTypeCode"})
        End Function
    End Class

End Namespace
