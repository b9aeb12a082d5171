' Represents one organization unit's settings and links as a BusinessObject implementing
' IApplicationOrganizationUnit, with ApplicationOrganizationUnits as its container type. Most
' members pass a string key to the base Getter and Setter and convert the result with CType, so
' the key text decides which value is touched. Code settings come in pairs: an ICode property
' stores the object, and its String twin reads the same key as text and writes by looking the text
' up in the current code's List. A few members keep Friend fields that other code in the assembly
' can fill. The operation methods all throw NotImplementedException, and the Shared
' PropertyDescriptors orders the bindable descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.CallCenterInfo
Imports CALNENIX.API.AbstractInfo
Imports System.ComponentModel

Namespace ApplicationInfo

    ''' <summary>
    ''' Organization unit settings object. Nearly every property reads and writes through the base
    ''' Getter and Setter by a string key. A few keep their own Friend field instead and so are not
    ''' keyed values.
    ''' </summary>
    <DescriptionAttribute("Application Organization Unit"), Serializable()> _
    Public Class ApplicationOrganizationUnit
        Inherits BusinessObject
        Implements IApplicationOrganizationUnit


#Region " Constructors "

        ''' <summary>
        ''' Used when no container, row or schema is at hand. This overload supplies none of them to
        ''' the base, so each keyed property later returns whatever Getter yields for an object
        ''' built that way.
        ''' </summary>
        Public Sub New()
            ' VB runs this class's field initializers right after the base constructor returns, in
            ' this and every other overload. That is how _UploadBatchId and _MarketingListCode
            ' start as String.Empty.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A call with only a container lands here and gives the base a Nothing row. Use the
        ''' two-argument overload when a row is available.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Same as the next overload with Row set to Nothing.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Container and Row go to the base untouched. This class reads neither of them, so how
        ''' they shape the keyed values is decided by the base.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Row is forwarded without a check, so Nothing is passed through as is. The
            ' one-argument Container overload relies on that by passing Nothing itself.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds from a schema with no container or row. Like the other overloads it adds nothing
        ''' of its own beyond the field initializers.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor. The runtime looks for exactly this signature,
        ''' SerializationInfo then StreamingContext, when deserializing with custom serialization,
        ''' so the parameter types must stay as they are.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Whatever the base restores from info, the two String.Empty initializers run after
            ' this call returns and set _UploadBatchId and _MarketingListCode to empty. The Friend
            ' fields that have no initializer are not reset by this class.
            MyBase.New(info, context)
        End Sub

#End Region


        ''' <summary>
        ''' Overrides the base member, so base code asking a BusinessObject reference for its
        ''' container type gets the plural collection class for this item.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' GetType is bound at compile time, so renaming ApplicationOrganizationUnits needs
                ' this line changed with it, or the build fails.
                Return GetType(ApplicationOrganizationUnits)
            End Get
        End Property

        ''' <summary>
        ''' The value passes to Setter as given. Nothing, an empty string or text of any length is
        ''' stored without a check in this class.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IApplicationOrganizationUnit.OrganizationId
            Get
                ' The string key, not the property name, selects the value. Renaming the property
                ' without the key keeps it reading the same value, while changing the key alone
                ' points it at a different one.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal value As String)
                ' Only the keyed value changes. OrganizationInfo and the related collections are
                ' read under their own keys, and nothing here refreshes them when this id changes.
                Setter("OrganizationId", value)
            End Set
        End Property


        ''' <summary>
        ''' Stored under its own key and independent of OrganizationId in this class, so changing
        ''' one never alters the other.
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements IApplicationOrganizationUnit.OrganizationUnitId
            Get
                ' CType of Nothing to String stays Nothing, so an unset id reads as Nothing rather
                ' than an empty string. Test with String.IsNullOrEmpty to cover both.
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal value As String)
                ' The key passed to Setter must stay the same text the getter reads, or a write
                ' and a later read would touch different values.
                Setter("OrganizationUnitId", value)
            End Set
        End Property


        ''' <summary>
        ''' Renaming this property means editing its entry in propertySort inside
        ''' PropertyDescriptors too. Otherwise its descriptor moves to the alphabetical tail of the
        ''' sorted list.
        ''' </summary>
        Public Overridable Property OrganizationUnitName() As String Implements IApplicationOrganizationUnit.OrganizationUnitName
            Get
                ' A stored non-String value, such as a boxed number 5, is turned into the text "5"
                ' by the VB runtime conversion here rather than rejected.
                Return CType(Getter("OrganizationUnitName"), String)
            End Get
            Set(ByVal value As String)
                Setter("OrganizationUnitName", value)
            End Set
        End Property


        ''' <summary>
        ''' Overridable and bound to the interface member, so a call through an
        ''' IApplicationOrganizationUnit reference runs a derived class's override instead of this
        ''' body.
        ''' </summary>
        Public Overridable Property ActiveFlag() As Boolean Implements IApplicationOrganizationUnit.ActiveFlag
            Get
                ' If Getter returns Nothing, CType makes this read as False rather than raise, so
                ' an absent flag and a cleared flag look the same.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                ' Value is boxed and handed to Setter. A later read unboxes it through CType, so a
                ' Boolean written here comes back unchanged as long as Getter returns what was
                ' stored.
                Setter("ActiveFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' PayableAccount through UnearnedIncomeAccount are five separate keys, so two of them may
        ''' hold the same account text. None of them is checked against the GL collections by this
        ''' class.
        ''' </summary>
        Public Overridable Property PayableAccount() As String Implements IApplicationOrganizationUnit.PayableAccount
            Get
                Return CType(Getter("PayableAccount"), String)
            End Get
            Set(ByVal value As String)
                Setter("PayableAccount", value)
            End Set
        End Property


        ''' <summary>
        ''' The account string is stored exactly as passed. No trimming or case change happens here,
        ''' so " 1000" and "1000" stay different values.
        ''' </summary>
        Public Overridable Property UnappliedReceiptAccount() As String Implements IApplicationOrganizationUnit.UnappliedReceiptAccount
            Get
                Return CType(Getter("UnappliedReceiptAccount"), String)
            End Get
            Set(ByVal value As String)
                Setter("UnappliedReceiptAccount", value)
            End Set
        End Property


        ''' <summary>
        ''' Its position in propertySort, seventh, fixes where its descriptor appears in the bound
        ''' list. Moving the name in that array reorders it.
        ''' </summary>
        Public Overridable Property ReceiptTransferAccount() As String Implements IApplicationOrganizationUnit.ReceiptTransferAccount
            Get
                Return CType(Getter("ReceiptTransferAccount"), String)
            End Get
            Set(ByVal value As String)
                ' Any String is accepted here. Nothing and empty text are both passed to Setter
                ' without change.
                Setter("ReceiptTransferAccount", value)
            End Set
        End Property


        ''' <summary>
        ''' Kept as a plain String like the other account settings. Assigning Nothing hands Nothing
        ''' to Setter, and if Getter then returns Nothing the read is Nothing too.
        ''' </summary>
        Public Overridable Property CurrencyCorrelationAccount() As String Implements IApplicationOrganizationUnit.CurrencyCorrelationAccount
            Get
                Return CType(Getter("CurrencyCorrelationAccount"), String)
            End Get
            Set(ByVal value As String)
                Setter("CurrencyCorrelationAccount", value)
            End Set
        End Property


        ''' <summary>
        ''' Last of the account keys in propertySort. The ICode ship-via settings follow it there.
        ''' </summary>
        Public Overridable Property UnearnedIncomeAccount() As String Implements IApplicationOrganizationUnit.UnearnedIncomeAccount
            Get
                Return CType(Getter("UnearnedIncomeAccount"), String)
            End Get
            Set(ByVal value As String)
                Setter("UnearnedIncomeAccount", value)
            End Set
        End Property


        ''' <summary>
        ''' Held in a Friend field rather than through Getter, so it is not a keyed value and is
        ''' absent from the PropertyDescriptors sort list. Code in this assembly can set the field
        ''' directly, bypassing the property. It starts as False.
        ''' </summary>
        Friend _CreateBusinessObjectEnvironment As Boolean
        ''' <summary>
        ''' Both accessors touch only the field, so nothing passes through Setter and the value
        ''' lives only in this instance.
        ''' </summary>
        Public Overridable Property CreateBusinessObjectEnvironment() As Boolean Implements IApplicationOrganizationUnit.CreateBusinessObjectEnvironment
            Get
                Return _CreateBusinessObjectEnvironment
            End Get
            Set(ByVal value As Boolean)
                _CreateBusinessObjectEnvironment = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the ship-via code object. The text form comes from InternalDomesticShipViaString,
        ''' which uses the same key, so there is no second copy to keep in step.
        ''' </summary>
        Public Overridable Property InternalDomesticShipVia() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.InternalDomesticShipVia
            Get
                ' CType to ICode is a reference conversion. Nothing stays Nothing, and any object
                ' under this key that does not implement ICode raises InvalidCastException on this
                ' read.
                Return CType(Getter("InternalDomesticShipVia"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                ' The String property below also stores through this setter, so both forms end up
                ' under the same key.
                Setter("InternalDomesticShipVia", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides any inherited member with this name. Unlike the ICode property, this one
        ''' is not Overridable, so a derived class can only shadow it again, not override it.
        ''' </summary>
        Public Shadows Property InternalDomesticShipViaString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.InternalDomesticShipViaString
            Get
                ' Getter with True returns the stored code as a String. The ICode getter above
                ' reads the same key as an object.
                Return CType(Getter("InternalDomesticShipVia", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the List of the code currently held by
                ' InternalDomesticShipVia, then stores the result through that property's setter.
                ' The current code must not be Nothing, because its List is called before anything
                ' is assigned. The assignment goes through the Overridable ICode property, so an
                ' override of it in a derived class also runs here.
                InternalDomesticShipVia = InternalDomesticShipVia.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the domestic ship-via pair: one key, an ICode property for the object
        ''' and a String twin for its text.
        ''' </summary>
        Public Overridable Property InternalForeignShipVia() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.InternalForeignShipVia
            Get
                Return CType(Getter("InternalForeignShipVia"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                ' The CType is a no-op cast, because Value is already ICode. Assigning Nothing
                ' passes Nothing straight to Setter.
                Setter("InternalForeignShipVia", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' Not Overridable, unlike its ICode twin. A derived class changes the lookup behaviour by
        ''' overriding InternalForeignShipVia, which this property both reads and writes.
        ''' </summary>
        Public Shadows Property InternalForeignShipViaString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.InternalForeignShipViaString
            Get
                ' When Getter with True returns Nothing, CType keeps Nothing, so an unset code
                ' reads as Nothing here rather than an empty string.
                Return CType(Getter("InternalForeignShipVia", True), String)
            End Get
            Set(ByVal Value As String)
                ' InternalForeignShipVia must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                InternalForeignShipVia = InternalForeignShipVia.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Web ship-via codes are kept apart from the internal ones, so setting WebDomesticShipVia
        ''' leaves InternalDomesticShipVia untouched.
        ''' </summary>
        Public Overridable Property WebDomesticShipVia() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.WebDomesticShipVia
            Get
                Return CType(Getter("WebDomesticShipVia"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("WebDomesticShipVia", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' For example, assigning "X" here runs WebDomesticShipVia.List("X") and takes ToCodeObject
        ''' of the result. It then assigns that back through WebDomesticShipVia, whose setter stores
        ''' it under the key WebDomesticShipVia.
        ''' </summary>
        Public Shadows Property WebDomesticShipViaString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.WebDomesticShipViaString
            Get
                Return CType(Getter("WebDomesticShipVia", True), String)
            End Get
            Set(ByVal Value As String)
                ' WebDomesticShipVia must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                WebDomesticShipVia = WebDomesticShipVia.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Fourth ship-via key. Each of the four is read and written independently, and no default
        ''' carries from one to another in this class.
        ''' </summary>
        Public Overridable Property WebForeignShipVia() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.WebForeignShipVia
            Get
                Return CType(Getter("WebForeignShipVia"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("WebForeignShipVia", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' Whatever List returns for text it does not know decides what happens next. This setter
        ''' adds no check of its own before calling ToCodeObject.
        ''' </summary>
        Public Shadows Property WebForeignShipViaString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.WebForeignShipViaString
            Get
                Return CType(Getter("WebForeignShipVia", True), String)
            End Get
            Set(ByVal Value As String)
                ' WebForeignShipVia must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                WebForeignShipVia = WebForeignShipVia.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ShippingCalculationCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.ShippingCalculationCode
            Get
                ' This class caches nothing for the code, so a read returns whatever Getter
                ' returns at that moment.
                Return CType(Getter("ShippingCalculationCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("ShippingCalculationCode", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' The right side of this statement runs first. ShippingCalculationCode is read and its
        ''' List searched, and only then is the new code assigned, so the lookup always uses the
        ''' code held before the change.
        ''' </summary>
        Public Shadows Property ShippingCalculationCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.ShippingCalculationCodeString
            Get
                Return CType(Getter("ShippingCalculationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' ShippingCalculationCode must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                ShippingCalculationCode = ShippingCalculationCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Stored as text, so a number with leading zeros keeps them. This class applies no format
        ''' or checksum to it.
        ''' </summary>
        Public Overridable Property GSTNumber() As String Implements IApplicationOrganizationUnit.GSTNumber
            Get
                Return CType(Getter("GSTNumber"), String)
            End Get
            Set(ByVal value As String)
                Setter("GSTNumber", value)
            End Set
        End Property


        ''' <summary>
        ''' If Getter returns a number or a string instead of a Boolean, CType converts it by the VB
        ''' rules. For example, 0 reads False and 7 reads True, while text that is neither a Boolean
        ''' nor a number raises InvalidCastException.
        ''' </summary>
        Public Overridable Property ClosestWarehouseFlag() As Boolean Implements IApplicationOrganizationUnit.ClosestWarehouseFlag
            Get
                Return CType(Getter("ClosestWarehouseFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("ClosestWarehouseFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Independent of UseNotificationFlag. Each flag has its own key, and this class never sets
        ''' one from the other.
        ''' </summary>
        Public Overridable Property UseActivityFlag() As Boolean Implements IApplicationOrganizationUnit.UseActivityFlag
            Get
                Return CType(Getter("UseActivityFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("UseActivityFlag", value)
            End Set
        End Property


        Public Overridable Property UseNotificationFlag() As Boolean Implements IApplicationOrganizationUnit.UseNotificationFlag
            Get
                Return CType(Getter("UseNotificationFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("UseNotificationFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Setter receives a boxed Long. A stored Integer would widen to the same number through
        ''' CType, so 42 and 42L read back alike.
        ''' </summary>
        Public Overridable Property ImageId() As Long Implements IApplicationOrganizationUnit.ImageId
            Get
                ' If Getter returns Nothing, this reads as 0.
                Return CType(Getter("ImageId"), Long)
            End Get
            Set(ByVal value As Long)
                Setter("ImageId", value)
            End Set
        End Property


        ''' <summary>
        ''' Audit values have no setter in this class and can only be read.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationOrganizationUnit.AddedBy
            Get
                ' Assigning AddedBy on an instance of this class fails to compile, because the
                ' property is ReadOnly. It shows whatever Getter returns for the key.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


        ''' <summary>
        ''' DateTime is a value type and is never Nothing, so a caller checking for an unset date
        ''' compares it with DateTime.MinValue instead.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IApplicationOrganizationUnit.AddedOn
            Get
                ' If Getter returns Nothing, this reads as DateTime.MinValue rather than raising.
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property


        Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationOrganizationUnit.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property


        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IApplicationOrganizationUnit.ChangedOn
            Get
                ' Not derived from AddedOn in this class. Each audit date comes from its own key.
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property


        ''' <summary>
        ''' Read-only here. No setter is exposed, so callers cannot change it through this property.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationOrganizationUnit.ConcurrencyId
            Get
                ' A Long read through CType, where Nothing gives 0. A 0 therefore cannot tell an
                ' unloaded value from a stored zero.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property


        ''' <summary>
        ''' Separate from SoftCreditToHouseholdFlag further down. The two flags are different keys,
        ''' and this class lets both be True at once.
        ''' </summary>
        Public Overridable Property SoftCreditToSolicitorFlag() As Boolean Implements IApplicationOrganizationUnit.SoftCreditToSolicitorFlag
            Get
                Return CType(Getter("SoftCreditToSolicitorFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("SoftCreditToSolicitorFlag", value)
            End Set
        End Property


        Public Overridable Property RecalculateCostFlag() As Boolean Implements IApplicationOrganizationUnit.RecalculateCostFlag
            Get
                Return CType(Getter("RecalculateCostFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("RecalculateCostFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Stored as given. This class does not tie it to CommitInventoryFlag or to any other
        ''' inventory flag.
        ''' </summary>
        Public Overridable Property DirectInventoryUpdateFlag() As Boolean Implements IApplicationOrganizationUnit.DirectInventoryUpdateFlag
            Get
                Return CType(Getter("DirectInventoryUpdateFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("DirectInventoryUpdateFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Kept apart from SubCustomerId. Nothing here sets one when the other changes, so a caller
        ''' linking a customer assigns both.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements IApplicationOrganizationUnit.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal value As String)
                Setter("MasterCustomerId", value)
            End Set
        End Property


        Public Overridable Property SubCustomerId() As Integer Implements IApplicationOrganizationUnit.SubCustomerId
            Get
                ' If Getter returns Nothing, this reads as 0, so a missing value and a stored 0
                ' look the same.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Any Integer is passed on, including a negative one. This class sets no range for
                ' the sub id.
                Setter("SubCustomerId", value)
            End Set
        End Property


        ''' <summary>
        ''' A plain Integer with no meaning enforced here. A read gives 0 when Getter returns
        ''' Nothing.
        ''' </summary>
        Public Overridable Property DefaultFinancialAnalysis() As Integer Implements IApplicationOrganizationUnit.DefaultFinancialAnalysis
            Get
                Return CType(Getter("DefaultFinancialAnalysis"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("DefaultFinancialAnalysis", value)
            End Set
        End Property


        ''' <summary>
        ''' Related objects and collections have no setter. Callers change the returned object
        ''' rather than replace it, and each one comes from Getter under its own key.
        ''' </summary>
        Public Overridable ReadOnly Property BusinessCardSetup() As IApplicationBusinessCardSetup Implements IApplicationOrganizationUnit.BusinessCardSetup
            Get
                ' Each read returns the object Getter yields for this key. This class keeps no
                ' reference of its own, so whether two reads return the same instance depends on
                ' the base.
                Return CType(Getter("BusinessCardSetup"), IApplicationBusinessCardSetup)
            End Get
        End Property


        Public Overridable ReadOnly Property EventControls() As IApplicationEventControls Implements IApplicationOrganizationUnit.EventControls
            Get
                ' If the object under this key does not implement IApplicationEventControls, CType
                ' raises InvalidCastException rather than returning Nothing.
                Return CType(Getter("EventControls"), IApplicationEventControls)
            End Get
        End Property


        Public Overridable ReadOnly Property Certifications() As ICertifications Implements IApplicationOrganizationUnit.Certifications
            Get
                Return CType(Getter("Certifications"), ICertifications)
            End Get
        End Property


        Public Overridable ReadOnly Property GLARAccountPairs() As IGLARAccountPairs Implements IApplicationOrganizationUnit.GLARAccountPairs
            Get
                ' First of seven GL collections here, each under its own key. They are read
                ' independently, and this class does not filter any of them by the account strings
                ' above.
                Return CType(Getter("GLARAccountPairs"), IGLARAccountPairs)
            End Get
        End Property


        Public Overridable ReadOnly Property GLCashAccounts() As IGLCashAccounts Implements IApplicationOrganizationUnit.GLCashAccounts
            Get
                Return CType(Getter("GLCashAccounts"), IGLCashAccounts)
            End Get
        End Property


        Public Overridable ReadOnly Property GLCompanies() As IGLCompanies Implements IApplicationOrganizationUnit.GLCompanies
            Get
                Return CType(Getter("GLCompanies"), IGLCompanies)
            End Get
        End Property


        Public Overridable ReadOnly Property GLProductAccountDefaults() As IGLProductAccountDefaults Implements IApplicationOrganizationUnit.GLProductAccountDefaults
            Get
                ' Read under its own key. The account strings earlier in the class are not used to
                ' build it here.
                Return CType(Getter("GLProductAccountDefaults"), IGLProductAccountDefaults)
            End Get
        End Property


        Public Overridable ReadOnly Property GLRevenueAccountPairs() As IGLRevenueAccountPairs Implements IApplicationOrganizationUnit.GLRevenueAccountPairs
            Get
                Return CType(Getter("GLRevenueAccountPairs"), IGLRevenueAccountPairs)
            End Get
        End Property


        Public Overridable ReadOnly Property GLShippingAccounts() As IGLShippingAccounts Implements IApplicationOrganizationUnit.GLShippingAccounts
            Get
                Return CType(Getter("GLShippingAccounts"), IGLShippingAccounts)
            End Get
        End Property


        Public Overridable ReadOnly Property GLSystemAccounts() As IGLSystemAccounts Implements IApplicationOrganizationUnit.GLSystemAccounts
            Get
                Return CType(Getter("GLSystemAccounts"), IGLSystemAccounts)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingAppeals() As IFundRaisingAppeals Implements IApplicationOrganizationUnit.FundRaisingAppeals
            Get
                ' First of five fund raising collections in this block. Later members such as
                ' FundRaisingEventMasters and AuctionItems use further keys of their own.
                Return CType(Getter("FundRaisingAppeals"), IFundRaisingAppeals)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingCampaigns() As IFundRaisingCampaigns Implements IApplicationOrganizationUnit.FundRaisingCampaigns
            Get
                Return CType(Getter("FundRaisingCampaigns"), IFundRaisingCampaigns)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingFunds() As IFundRaisingFunds Implements IApplicationOrganizationUnit.FundRaisingFunds
            Get
                Return CType(Getter("FundRaisingFunds"), IFundRaisingFunds)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingRecognitionStructures() As IFundRaisingRecognitionStructures Implements IApplicationOrganizationUnit.FundRaisingRecognitionStructures
            Get
                Return CType(Getter("FundRaisingRecognitionStructures"), IFundRaisingRecognitionStructures)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingTeams() As IFundRaisingTeams Implements IApplicationOrganizationUnit.FundRaisingTeams
            Get
                Return CType(Getter("FundRaisingTeams"), IFundRaisingTeams)
            End Get
        End Property


        Public Overridable ReadOnly Property LockBoxParameter() As ILockBoxParameter Implements IApplicationOrganizationUnit.LockBoxParameter
            Get
                ' A single parameter object rather than a list. CType yields Nothing when Getter
                ' returns Nothing, so callers test for Nothing before using its members.
                Return CType(Getter("LockBoxParameter"), ILockBoxParameter)
            End Get
        End Property


        Public Overridable ReadOnly Property MembershipGroups() As IMembershipGroups Implements IApplicationOrganizationUnit.MembershipGroups
            Get
                ' A separate key from MembershipCounts and MembershipDuesSchedules further down.
                ' None of them is derived from another in this class.
                Return CType(Getter("MembershipGroups"), IMembershipGroups)
            End Get
        End Property


        Public Overridable ReadOnly Property MarketingListMasters() As IMarketingListMasters Implements IApplicationOrganizationUnit.MarketingListMasters
            Get
                ' Comes from Getter, while MarketingListCode and MarketingListDetails near the end
                ' are plain fields. The two mechanisms are not linked here.
                Return CType(Getter("MarketingListMasters"), IMarketingListMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property CallCenterParameter() As ICallCenterParameter Implements IApplicationOrganizationUnit.CallCenterParameter
            Get
                ' Paired in name with CallCenterStaffAssignments below, but the two use different
                ' keys and this class does not link them.
                Return CType(Getter("CallCenterParameter"), ICallCenterParameter)
            End Get
        End Property


        Public Overridable ReadOnly Property CallCenterStaffAssignments() As ICallCenterStaffAssignments Implements IApplicationOrganizationUnit.CallCenterStaffAssignments
            Get
                Return CType(Getter("CallCenterStaffAssignments"), ICallCenterStaffAssignments)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderDomesticShipCountries() As IOrderDomesticShipCountries Implements IApplicationOrganizationUnit.OrderDomesticShipCountries
            Get
                ' Five Order collections follow, each under its own key. OrderSalesTaxes and
                ' OrderVATTaxes are separate stores, and this class copies nothing between them.
                Return CType(Getter("OrderDomesticShipCountries"), IOrderDomesticShipCountries)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderPurchasingGroups() As IOrderPurchasingGroups Implements IApplicationOrganizationUnit.OrderPurchasingGroups
            Get
                Return CType(Getter("OrderPurchasingGroups"), IOrderPurchasingGroups)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderSalesTaxes() As IOrderSalesTaxes Implements IApplicationOrganizationUnit.OrderSalesTaxes
            Get
                Return CType(Getter("OrderSalesTaxes"), IOrderSalesTaxes)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderShippingMasters() As IOrderShippingMasters Implements IApplicationOrganizationUnit.OrderShippingMasters
            Get
                Return CType(Getter("OrderShippingMasters"), IOrderShippingMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderVATTaxes() As IOrderVATTaxes Implements IApplicationOrganizationUnit.OrderVATTaxes
            Get
                Return CType(Getter("OrderVATTaxes"), IOrderVATTaxes)
            End Get
        End Property


        Public Overridable ReadOnly Property ProductDiscounts() As IProductDiscounts Implements IApplicationOrganizationUnit.ProductDiscounts
            Get
                Return CType(Getter("ProductDiscounts"), IProductDiscounts)
            End Get
        End Property


        Public Overridable ReadOnly Property ProductQuickPicks() As IProductQuickPicks Implements IApplicationOrganizationUnit.ProductQuickPicks
            Get
                Return CType(Getter("ProductQuickPicks"), IProductQuickPicks)
            End Get
        End Property


        Public Overridable ReadOnly Property RateStructures() As IRateStructures Implements IApplicationOrganizationUnit.RateStructures
            Get
                Return CType(Getter("RateStructures"), IRateStructures)
            End Get
        End Property


        Public Overridable ReadOnly Property TranscriptCourses() As ITranscriptCourses Implements IApplicationOrganizationUnit.TranscriptCourses
            Get
                Return CType(Getter("TranscriptCourses"), ITranscriptCourses)
            End Get
        End Property


        Public Overridable ReadOnly Property TranscriptExams() As ITranscriptExams Implements IApplicationOrganizationUnit.TranscriptExams
            Get
                ' TranscriptCourses and TranscriptExams are distinct keys, and neither is filled
                ' from the other here.
                Return CType(Getter("TranscriptExams"), ITranscriptExams)
            End Get
        End Property


        Public Overridable Property IncludeFooterFlag() As Boolean Implements IApplicationOrganizationUnit.IncludeFooterFlag
            Get
                ' IncludeFooterFlag and EmailFooter are separate keys. This class does not clear
                ' EmailFooter when the flag is False, nor require text when it is True.
                Return CType(Getter("IncludeFooterFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("IncludeFooterFlag", value)
            End Set
        End Property


        Public Overridable Property EmailFooter() As String Implements IApplicationOrganizationUnit.EmailFooter
            Get
                ' Footer text is stored whole. No length limit or markup check is made in this
                ' class.
                Return CType(Getter("EmailFooter"), String)
            End Get
            Set(ByVal value As String)
                Setter("EmailFooter", value)
            End Set
        End Property


        Public Overridable Property TaxShippingFlag() As Boolean Implements IApplicationOrganizationUnit.TaxShippingFlag
            Get
                Return CType(Getter("TaxShippingFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("TaxShippingFlag", value)
            End Set
        End Property


        Public Overridable Property DefaultIndivCreditLimit() As Decimal Implements IApplicationOrganizationUnit.DefaultIndivCreditLimit
            Get
                ' If Getter returns Nothing, this reads as 0D.
                Return CType(Getter("DefaultIndivCreditLimit"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Setter("DefaultIndivCreditLimit", value)
            End Set
        End Property


        Public Overridable Property DefaultCompCreditLimit() As Decimal Implements IApplicationOrganizationUnit.DefaultCompCreditLimit
            Get
                ' Decimal keeps the amount exactly, so 2500.75 stays 2500.75. A boxed Double under
                ' this key would be converted by CType to Decimal.
                Return CType(Getter("DefaultCompCreditLimit"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Setter("DefaultCompCreditLimit", value)
            End Set
        End Property


        Public Overridable Property CommitInventoryFlag() As Boolean Implements IApplicationOrganizationUnit.CommitInventoryFlag
            Get
                ' Kept apart from CommitMeetingInventoryFlag. Each flag has its own key, so the
                ' two can differ.
                Return CType(Getter("CommitInventoryFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CommitInventoryFlag", value)
            End Set
        End Property


        Public Overridable Property CommitMeetingInventoryFlag() As Boolean Implements IApplicationOrganizationUnit.CommitMeetingInventoryFlag
            Get
                Return CType(Getter("CommitMeetingInventoryFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CommitMeetingInventoryFlag", value)
            End Set
        End Property


        Public Overridable Property DefaultAdvertisingAgencyDiscPercent() As Decimal Implements IApplicationOrganizationUnit.DefaultAdvertisingAgencyDiscPercent
            Get
                ' A percent stored as given, so 15 stays 15. This class neither divides by 100 nor
                ' limits the range.
                Return CType(Getter("DefaultAdvertisingAgencyDiscPercent"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Setter("DefaultAdvertisingAgencyDiscPercent", value)
            End Set
        End Property


        Public Overridable Property SegmentControlFlag() As Boolean Implements IApplicationOrganizationUnit.SegmentControlFlag
            Get
                ' SegmentControlFlag and WebSegmentControlFlag are separate keys, so one can be
                ' True while the other is False.
                Return CType(Getter("SegmentControlFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("SegmentControlFlag", value)
            End Set
        End Property


        Public Overridable Property WebSegmentControlFlag() As Boolean Implements IApplicationOrganizationUnit.WebSegmentControlFlag
            Get
                Return CType(Getter("WebSegmentControlFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("WebSegmentControlFlag", value)
            End Set
        End Property


        Public Overridable Property SoftCreditToHouseholdFlag() As Boolean Implements IApplicationOrganizationUnit.SoftCreditToHouseholdFlag
            Get
                Return CType(Getter("SoftCreditToHouseholdFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("SoftCreditToHouseholdFlag", value)
            End Set
        End Property


        Public Overridable ReadOnly Property AdvertisingMediaList() As IAdvertisingMediaList Implements IApplicationOrganizationUnit.AdvertisingMediaList
            Get
                Return CType(Getter("AdvertisingMediaList"), IAdvertisingMediaList)
            End Get
        End Property


        Public Overridable ReadOnly Property EftInfoList() As IApplicationEftInfoList Implements IApplicationOrganizationUnit.EftInfoList
            Get
                Return CType(Getter("EftInfoList"), IApplicationEftInfoList)
            End Get
        End Property


        Public Overridable ReadOnly Property Broadcasts() As IApplicationOrganizationUnitBroadcasts Implements IApplicationOrganizationUnit.Broadcasts
            Get
                ' Read-only like the other lists. Because it is Overridable, a derived class can
                ' supply the collection some other way.
                Return CType(Getter("Broadcasts"), IApplicationOrganizationUnitBroadcasts)
            End Get
        End Property


        Public Overridable ReadOnly Property SalesCommissions() As IApplicationOrganizationUnitSalesCommissions Implements IApplicationOrganizationUnit.SalesCommissions
            Get
                Return CType(Getter("SalesCommissions"), IApplicationOrganizationUnitSalesCommissions)
            End Get
        End Property


        Public Overridable ReadOnly Property AdvertisingProductDefaults() As IApplicationOrganizationUnitAdvertisingProdDefaults Implements IApplicationOrganizationUnit.AdvertisingProductDefaults
            Get
                Return CType(Getter("AdvertisingProductDefaults"), IApplicationOrganizationUnitAdvertisingProdDefaults)
            End Get
        End Property


        ''' <summary>
        ''' TaxControl and TaxLevelCode further down are separate codes under separate keys, and
        ''' this class keeps no link between them.
        ''' </summary>
        Public Overridable Property TaxControl() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.TaxControl
            Get
                Return CType(Getter("TaxControl"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("TaxControl", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' Assigning TaxControlString needs TaxControl set first. On an object built with no row,
        ''' whether that holds depends on what Getter returns for the key.
        ''' </summary>
        Public Shadows Property TaxControlString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.TaxControlString
            Get
                Return CType(Getter("TaxControl", True), String)
            End Get
            Set(ByVal Value As String)
                ' TaxControl must already hold a code. Value is looked up in its List and stored
                ' through the ICode property above.
                TaxControl = TaxControl.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' ApplicationImages and ApplicationImage use different keys, so they are separate values
        ''' even though both are IApplicationImage.
        ''' </summary>
        Public Overridable ReadOnly Property ApplicationImages() As IApplicationImage Implements IApplicationOrganizationUnit.ApplicationImages
            Get
                Return CType(Getter("ApplicationImages"), IApplicationImage)
            End Get
        End Property


        Public Overridable ReadOnly Property CreditCardReqAnswers() As ICreditCardReqAnswers Implements IApplicationOrganizationUnit.CreditCardReqAnswers
            Get
                Return CType(Getter("CreditCardReqAnswers"), ICreditCardReqAnswers)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerActivities() As ICustomerActivities Implements IApplicationOrganizationUnit.CustomerActivities
            Get
                Return CType(Getter("CustomerActivities"), ICustomerActivities)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerAPVendors() As ICustomerAPVendors Implements IApplicationOrganizationUnit.CustomerAPVendors
            Get
                Return CType(Getter("CustomerAPVendors"), ICustomerAPVendors)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerCreditCards() As ICustomerCreditCards Implements IApplicationOrganizationUnit.CustomerCreditCards
            Get
                ' Customer-level collections such as this one are reached through the unit, each
                ' by its own key. This class applies no customer filter itself.
                Return CType(Getter("CustomerCreditCards"), ICustomerCreditCards)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerCreditInfoList() As ICustomerCreditInfoList Implements IApplicationOrganizationUnit.CustomerCreditInfoList
            Get
                Return CType(Getter("CustomerCreditInfoList"), ICustomerCreditInfoList)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerCurrentMembershipInfoList() As ICustomerCurrentMembershipInfoList Implements IApplicationOrganizationUnit.CustomerCurrentMembershipInfoList
            Get
                Return CType(Getter("CustomerCurrentMembershipInfoList"), ICustomerCurrentMembershipInfoList)
            End Get
        End Property


        Public Overridable ReadOnly Property Customers() As ICustomers Implements IApplicationOrganizationUnit.Customers
            Get
                ' Customers is one key, and the single ICustomer in CustomerNameInfo below is
                ' another. Neither is derived from the other in this class.
                Return CType(Getter("Customers"), ICustomers)
            End Get
        End Property


        Public Overridable ReadOnly Property ARBatches() As IARBatches Implements IApplicationOrganizationUnit.ARBatches
            Get
                ' ARBatches, ARTransactions and ARVouchers are three separate keys.
                ' SetCurrentECommerceBatch, which returns IARBatches, throws here and never fills
                ' this collection.
                Return CType(Getter("ARBatches"), IARBatches)
            End Get
        End Property


        Public Overridable ReadOnly Property ARTransactions() As IARTransactions Implements IApplicationOrganizationUnit.ARTransactions
            Get
                Return CType(Getter("ARTransactions"), IARTransactions)
            End Get
        End Property


        Public Overridable ReadOnly Property ARVouchers() As IARVouchers Implements IApplicationOrganizationUnit.ARVouchers
            Get
                Return CType(Getter("ARVouchers"), IARVouchers)
            End Get
        End Property


        Public Overridable ReadOnly Property LockBoxMapMasters() As ILockBoxMapMasters Implements IApplicationOrganizationUnit.LockBoxMapMasters
            Get
                ' A collection kept apart from the single LockBoxParameter object above, under its
                ' own key.
                Return CType(Getter("LockBoxMapMasters"), ILockBoxMapMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property MembershipCounts() As IMembershipCounts Implements IApplicationOrganizationUnit.MembershipCounts
            Get
                Return CType(Getter("MembershipCounts"), IMembershipCounts)
            End Get
        End Property


        Public Overridable ReadOnly Property MembershipDuesSchedules() As IMembershipDuesSchedules Implements IApplicationOrganizationUnit.MembershipDuesSchedules
            Get
                Return CType(Getter("MembershipDuesSchedules"), IMembershipDuesSchedules)
            End Get
        End Property


        Public Overridable ReadOnly Property MembershipDuesScheduleDetails() As IMembershipDuesScheduleDetails Implements IApplicationOrganizationUnit.MembershipDuesScheduleDetails
            Get
                Return CType(Getter("MembershipDuesScheduleDetails"), IMembershipDuesScheduleDetails)
            End Get
        End Property


        Public Overridable ReadOnly Property MarketingMarketMasters() As IMarketingMarketMasters Implements IApplicationOrganizationUnit.MarketingMarketMasters
            Get
                Return CType(Getter("MarketingMarketMasters"), IMarketingMarketMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderSalesRepCustomers() As IOrderSalesRepCustomers Implements IApplicationOrganizationUnit.OrderSalesRepCustomers
            Get
                Return CType(Getter("OrderSalesRepCustomers"), IOrderSalesRepCustomers)
            End Get
        End Property


        Public Overridable ReadOnly Property OrderMasters() As IOrderMasters Implements IApplicationOrganizationUnit.OrderMasters
            Get
                Return CType(Getter("OrderMasters"), IOrderMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property Products() As IProducts Implements IApplicationOrganizationUnit.Products
            Get
                Return CType(Getter("Products"), IProducts)
            End Get
        End Property


        Public Overridable ReadOnly Property ProductWarehouses() As IProductWarehouses Implements IApplicationOrganizationUnit.ProductWarehouses
            Get
                Return CType(Getter("ProductWarehouses"), IProductWarehouses)
            End Get
        End Property


        Public Overridable ReadOnly Property SecurityUsers() As ISecurityUsers Implements IApplicationOrganizationUnit.SecurityUsers
            Get
                ' SecurityUsers and SecurityUserGroups are read from distinct keys. Which users
                ' belong to which group is not worked out here.
                Return CType(Getter("SecurityUsers"), ISecurityUsers)
            End Get
        End Property


        Public Overridable ReadOnly Property SecurityUserGroups() As ISecurityUserGroups Implements IApplicationOrganizationUnit.SecurityUserGroups
            Get
                Return CType(Getter("SecurityUserGroups"), ISecurityUserGroups)
            End Get
        End Property


        Public Overridable ReadOnly Property TranscriptCustomerControls() As ITranscriptCustomerControls Implements IApplicationOrganizationUnit.TranscriptCustomerControls
            Get
                Return CType(Getter("TranscriptCustomerControls"), ITranscriptCustomerControls)
            End Get
        End Property


        Public Overridable ReadOnly Property TranscriptCustomerTranscripts() As ITranscriptCustomerTranscripts Implements IApplicationOrganizationUnit.TranscriptCustomerTranscripts
            Get
                Return CType(Getter("TranscriptCustomerTranscripts"), ITranscriptCustomerTranscripts)
            End Get
        End Property


        Public Overridable ReadOnly Property TranscriptPrograms() As ITranscriptPrograms Implements IApplicationOrganizationUnit.TranscriptPrograms
            Get
                Return CType(Getter("TranscriptPrograms"), ITranscriptPrograms)
            End Get
        End Property


        Public Overridable ReadOnly Property ReportingRunDates() As IReportingRunDates Implements IApplicationOrganizationUnit.ReportingRunDates
            Get
                Return CType(Getter("ReportingRunDates"), IReportingRunDates)
            End Get
        End Property


        Public Overridable ReadOnly Property ReportingUserSetupList() As IReportingUserSetupList Implements IApplicationOrganizationUnit.ReportingUserSetupList
            Get
                Return CType(Getter("ReportingUserSetupList"), IReportingUserSetupList)
            End Get
        End Property


        Public Overridable ReadOnly Property ExhibitionCustomerValues() As IExhibitionCustomerValues Implements IApplicationOrganizationUnit.ExhibitionCustomerValues
            Get
                Return CType(Getter("ExhibitionCustomerValues"), IExhibitionCustomerValues)
            End Get
        End Property


        Public Overridable ReadOnly Property ExhibitionSpaceCredits() As IExhibitionSpaceCredits Implements IApplicationOrganizationUnit.ExhibitionSpaceCredits
            Get
                Return CType(Getter("ExhibitionSpaceCredits"), IExhibitionSpaceCredits)
            End Get
        End Property


        ''' <summary>
        ''' Follows the ICode pattern: its String twin below writes through this setter after a List
        ''' lookup on the current code.
        ''' </summary>
        Public Overridable Property TaxLevelCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.TaxLevelCode
            Get
                Return CType(Getter("TaxLevelCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("TaxLevelCode", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' A later read of TaxLevelCodeString goes through Getter with True on the same key. It
        ''' reflects whatever that gives for the new code, which need not be the exact text passed
        ''' in.
        ''' </summary>
        Public Shadows Property TaxLevelCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.TaxLevelCodeString
            Get
                Return CType(Getter("TaxLevelCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' TaxLevelCode must already hold a code. Value is looked up in its List and stored
                ' through the ICode property above.
                TaxLevelCode = TaxLevelCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' One of thirteen Default...StatusCode pairs in this class, from DefaultBillMeStatusCode
        ''' to DefaultPackageStatusCode. Each pair has its own key, and none falls back to another.
        ''' </summary>
        Public Overridable Property DefaultBillMeStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultBillMeStatusCode
            Get
                Return CType(Getter("DefaultBillMeStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultBillMeStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultBillMeStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultBillMeStatusCodeString
            Get
                Return CType(Getter("DefaultBillMeStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultBillMeStatusCode must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                DefaultBillMeStatusCode = DefaultBillMeStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Stored independently of DefaultBillMeStatusCode. This class does not tie the two
        ''' together.
        ''' </summary>
        Public Overridable Property BillMePurchaseOrderRequiredFlag() As Boolean Implements IApplicationOrganizationUnit.BillMePurchaseOrderRequiredFlag
            Get
                Return CType(Getter("BillMePurchaseOrderRequiredFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("BillMePurchaseOrderRequiredFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Listed in propertySort right after BillMePurchaseOrderRequiredFlag, which fixes its slot
        ''' in the bound property order.
        ''' </summary>
        Public Overridable Property DefaultSubStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultSubStatusCode
            Get
                Return CType(Getter("DefaultSubStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultSubStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultSubStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultSubStatusCodeString
            Get
                Return CType(Getter("DefaultSubStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultSubStatusCode must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                DefaultSubStatusCode = DefaultSubStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property DefaultMscStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMscStatusCode
            Get
                Return CType(Getter("DefaultMscStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultMscStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultMscStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMscStatusCodeString
            Get
                Return CType(Getter("DefaultMscStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultMscStatusCode must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                DefaultMscStatusCode = DefaultMscStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultMembershipStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMembershipStatusCode
            Get
                Return CType(Getter("DefaultMembershipStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultMembershipStatusCode", CType(Value, ICode))
            End Set
        End Property

        ''' <summary>
        ''' The text handed to List is passed through unchanged, so any case or spacing rules come
        ''' from List itself, not from this class.
        ''' </summary>
        Public Shadows Property DefaultMembershipStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMembershipStatusCodeString
            Get
                Return CType(Getter("DefaultMembershipStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultMembershipStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultMembershipStatusCode = DefaultMembershipStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultMeetingStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMeetingStatusCode
            Get
                Return CType(Getter("DefaultMeetingStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultMeetingStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultMeetingStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultMeetingStatusCodeString
            Get
                Return CType(Getter("DefaultMeetingStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultMeetingStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultMeetingStatusCode = DefaultMeetingStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultInventoryStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultInventoryStatusCode
            Get
                Return CType(Getter("DefaultInventoryStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultInventoryStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultInventoryStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultInventoryStatusCodeString
            Get
                Return CType(Getter("DefaultInventoryStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultInventoryStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultInventoryStatusCode = DefaultInventoryStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultFundRaisingStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultFundRaisingStatusCode
            Get
                Return CType(Getter("DefaultFundRaisingStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultFundRaisingStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultFundRaisingStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultFundRaisingStatusCodeString
            Get
                Return CType(Getter("DefaultFundRaisingStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultFundRaisingStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultFundRaisingStatusCode = DefaultFundRaisingStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Apart from its String twin, nothing else in this class reads this code. It is only
        ''' stored and returned.
        ''' </summary>
        Public Overridable Property DefaultFacilityStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultFacilityStatusCode
            Get
                Return CType(Getter("DefaultFacilityStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultFacilityStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultFacilityStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultFacilityStatusCodeString
            Get
                Return CType(Getter("DefaultFacilityStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultFacilityStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultFacilityStatusCode = DefaultFacilityStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultExhibitionStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultExhibitionStatusCode
            Get
                Return CType(Getter("DefaultExhibitionStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultExhibitionStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultExhibitionStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultExhibitionStatusCodeString
            Get
                Return CType(Getter("DefaultExhibitionStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultExhibitionStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultExhibitionStatusCode = DefaultExhibitionStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultCertificationStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultCertificationStatusCode
            Get
                Return CType(Getter("DefaultCertificationStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultCertificationStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultCertificationStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultCertificationStatusCodeString
            Get
                Return CType(Getter("DefaultCertificationStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultCertificationStatusCode must already hold a code. Value is looked up in
                ' its List and stored through the ICode property above.
                DefaultCertificationStatusCode = DefaultCertificationStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property DefaultAdvertisingStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultAdvertisingStatusCode
            Get
                Return CType(Getter("DefaultAdvertisingStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultAdvertisingStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultAdvertisingStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultAdvertisingStatusCodeString
            Get
                Return CType(Getter("DefaultAdvertisingStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultAdvertisingStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultAdvertisingStatusCode = DefaultAdvertisingStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' GrantHardCreditCode and GrantSoftCreditCode are two keys. Setting one code does not set
        ''' the other.
        ''' </summary>
        Public Overridable Property GrantHardCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.GrantHardCreditCode
            Get
                Return CType(Getter("GrantHardCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("GrantHardCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property GrantHardCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.GrantHardCreditCodeString
            Get
                Return CType(Getter("GrantHardCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' GrantHardCreditCode must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                GrantHardCreditCode = GrantHardCreditCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property GrantSoftCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.GrantSoftCreditCode
            Get
                Return CType(Getter("GrantSoftCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("GrantSoftCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property GrantSoftCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.GrantSoftCreditCodeString
            Get
                Return CType(Getter("GrantSoftCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' GrantSoftCreditCode must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                GrantSoftCreditCode = GrantSoftCreditCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' NonPledgeCreditCode and PledgeCreditCode are likewise separate keys, each with its own
        ''' String twin.
        ''' </summary>
        Public Overridable Property NonPledgeCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.NonPledgeCreditCode
            Get
                Return CType(Getter("NonPledgeCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("NonPledgeCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property NonPledgeCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.NonPledgeCreditCodeString
            Get
                Return CType(Getter("NonPledgeCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' NonPledgeCreditCode must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                NonPledgeCreditCode = NonPledgeCreditCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property PledgeCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.PledgeCreditCode
            Get
                Return CType(Getter("PledgeCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("PledgeCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property PledgeCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.PledgeCreditCodeString
            Get
                Return CType(Getter("PledgeCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' PledgeCreditCode must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                PledgeCreditCode = PledgeCreditCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' A single ICustomer object rather than a list. If Getter returns Nothing, CType leaves
        ''' Nothing, so check before using its members.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerNameInfo() As ICustomer Implements IApplicationOrganizationUnit.CustomerNameInfo
            Get
                Return CType(Getter("CustomerNameInfo"), ICustomer)
            End Get
        End Property


        Public Overridable ReadOnly Property Addresses() As IApplicationOrganizationUnitAddresses Implements IApplicationOrganizationUnit.Addresses
            Get
                Return CType(Getter("Addresses"), IApplicationOrganizationUnitAddresses)
            End Get
        End Property


        ''' <summary>
        ''' The order in which properties are declared in this file has no effect on binding order.
        ''' Only the place of a name in propertySort counts.
        ''' </summary>
        Public Overridable Property DefaultECDStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultECDStatusCode
            Get
                Return CType(Getter("DefaultECDStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultECDStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultECDStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultECDStatusCodeString
            Get
                Return CType(Getter("DefaultECDStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultECDStatusCode must already hold a code. Value is looked up in its List
                ' and stored through the ICode property above.
                DefaultECDStatusCode = DefaultECDStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable ReadOnly Property ReceiptTypes() As IARReceiptTypes Implements IApplicationOrganizationUnit.ReceiptTypes
            Get
                Return CType(Getter("ReceiptTypes"), IARReceiptTypes)
            End Get
        End Property


        ''' <summary>
        ''' Uses its own key, so it is a separate value from TranscriptCustomerTranscripts even
        ''' though the type is the same.
        ''' </summary>
        Public Overridable ReadOnly Property NewCustomerTranscriptInfo() As ITranscriptCustomerTranscripts Implements IApplicationOrganizationUnit.NewCustomerTranscriptInfo
            Get
                Return CType(Getter("NewCustomerTranscriptInfo"), ITranscriptCustomerTranscripts)
            End Get
        End Property


        Public Overridable ReadOnly Property UserOrganization() As IPersonaSecurityOrganizationMember Implements IApplicationOrganizationUnit.UserOrganization
            Get
                ' Returns a single IPersonaSecurityOrganizationMember. CType raises
                ' InvalidCastException if the keyed object is of another type.
                Return CType(Getter("UserOrganization"), IPersonaSecurityOrganizationMember)
            End Get
        End Property


        Public Overridable ReadOnly Property NewTranscriptUpload() As ITranscriptUploads Implements IApplicationOrganizationUnit.NewTranscriptUpload
            Get
                Return CType(Getter("NewTranscriptUpload"), ITranscriptUploads)
            End Get
        End Property


        ''' <summary>
        ''' Callers can only read this. Only code in this assembly can fill _CECreditTypeCodeList,
        ''' and until it does the property returns Nothing.
        ''' </summary>
        Friend _CECreditTypeCodeList As ICodeList
        ''' <summary>
        ''' Only a getter exists, and it returns the field as is. No Getter key is consulted, so
        ''' nothing stored through the base appears here.
        ''' </summary>
        Public Overridable ReadOnly Property CECreditTypeCodeList() As ICodeList Implements IApplicationOrganizationUnit.CECreditTypeCodeList
            Get
                Return _CECreditTypeCodeList
            End Get
        End Property


        ''' <summary>
        ''' Starts as String.Empty, so an unset batch id reads as an empty string unless Nothing is
        ''' assigned.
        ''' </summary>
        Friend _UploadBatchId As String = String.Empty
        ''' <summary>
        ''' Holds the batch id as a String, while the upload methods below take the batch id as an
        ''' Integer. This class converts neither to the other.
        ''' </summary>
        Public Overridable Property UploadBatchId() As String Implements IApplicationOrganizationUnit.UploadBatchId
            Get
                Return _UploadBatchId
            End Get
            Set(ByVal value As String)
                ' Nothing is accepted and stored, after which reads return Nothing, not the
                ' String.Empty the field started with.
                _UploadBatchId = value
            End Set
        End Property


        Public Overridable ReadOnly Property TranscriptCETypeMappingInfo() As ITranscriptCETypeMappings Implements IApplicationOrganizationUnit.TranscriptCETypeMappingInfo
            Get
                Return CType(Getter("TranscriptCETypeMappingInfo"), ITranscriptCETypeMappings)
            End Get
        End Property


        Public Overridable Property MemberDonationHardCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.MemberDonationHardCreditCode
            Get
                Return CType(Getter("MemberDonationHardCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("MemberDonationHardCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property MemberDonationHardCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.MemberDonationHardCreditCodeString
            Get
                Return CType(Getter("MemberDonationHardCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' MemberDonationHardCreditCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                MemberDonationHardCreditCode = MemberDonationHardCreditCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property MemberDonationSoftCreditCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.MemberDonationSoftCreditCode
            Get
                Return CType(Getter("MemberDonationSoftCreditCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("MemberDonationSoftCreditCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property MemberDonationSoftCreditCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.MemberDonationSoftCreditCodeString
            Get
                Return CType(Getter("MemberDonationSoftCreditCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' MemberDonationSoftCreditCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                MemberDonationSoftCreditCode = MemberDonationSoftCreditCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' AutoCreateMatchingGiftPledgeFlag and MatchingGiftCreationCode are independent keys. This
        ''' class doesn't require the code when the flag is True.
        ''' </summary>
        Public Overridable Property AutoCreateMatchingGiftPledgeFlag() As Boolean Implements IApplicationOrganizationUnit.AutoCreateMatchingGiftPledgeFlag
            Get
                Return CType(Getter("AutoCreateMatchingGiftPledgeFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("AutoCreateMatchingGiftPledgeFlag", value)
            End Set
        End Property


        Public Overridable Property MatchingGiftCreationCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.MatchingGiftCreationCode
            Get
                Return CType(Getter("MatchingGiftCreationCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("MatchingGiftCreationCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property MatchingGiftCreationCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.MatchingGiftCreationCodeString
            Get
                Return CType(Getter("MatchingGiftCreationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' MatchingGiftCreationCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                MatchingGiftCreationCode = MatchingGiftCreationCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Stays Nothing until code in this assembly sets _PriceSummary. The
        ''' AssignValuesForPriceSummary overloads in this class throw instead of filling it.
        ''' </summary>
        Friend _PriceSummary As IPriceSummary
        ''' <summary>
        ''' Read-only with no setter here, so from outside the assembly PriceSummary shows only what
        ''' assembly code put in the field.
        ''' </summary>
        Public Overridable ReadOnly Property PriceSummary() As IPriceSummary Implements IApplicationOrganizationUnit.PriceSummary
            Get
                Return _PriceSummary
            End Get
        End Property

        ''' <summary>
        ''' Reads False until code in this assembly sets the field. No setter is exposed.
        ''' </summary>
        Friend _IsADVProdTypeDefaultExisting As Boolean
        ''' <summary>
        ''' Reflects the field only. This class never inspects AdvertisingProductDefaults to work it
        ''' out.
        ''' </summary>
        Public Overridable ReadOnly Property IsADVProdTypeDefaultExisting() As Boolean Implements IApplicationOrganizationUnit.IsADVProdTypeDefaultExisting
            Get
                Return _IsADVProdTypeDefaultExisting
            End Get
        End Property


        ''' <summary>
        ''' Any Integer is stored. No range is enforced here, so 0, 13 or a negative value passes
        ''' through unchanged.
        ''' </summary>
        Public Overridable Property PublisherStatementEndMonth() As Integer Implements IApplicationOrganizationUnit.PublisherStatementEndMonth
            Get
                Return CType(Getter("PublisherStatementEndMonth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("PublisherStatementEndMonth", value)
            End Set
        End Property


        Public Overridable ReadOnly Property SubscriptionAuditHistoryInfo() As ISubscriptionAuditHistories Implements IApplicationOrganizationUnit.SubscriptionAuditHistoryInfo
            Get
                Return CType(Getter("SubscriptionAuditHistoryInfo"), ISubscriptionAuditHistories)
            End Get
        End Property

        Public Overridable ReadOnly Property BPAExportViewList() As IBPAExportViewList Implements IApplicationOrganizationUnit.BPAExportViewList
            Get
                Return CType(Getter("BPAExportViewList"), IBPAExportViewList)
            End Get
        End Property


        Public Overridable ReadOnly Property ApplicationImage() As IApplicationImage Implements IApplicationOrganizationUnit.ApplicationImage
            Get
                Return CType(Getter("ApplicationImage"), IApplicationImage)
            End Get
        End Property


        Public Overridable Property DonorTimeFrameCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DonorTimeFrameCode
            Get
                Return CType(Getter("DonorTimeFrameCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DonorTimeFrameCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DonorTimeFrameCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DonorTimeFrameCodeString
            Get
                Return CType(Getter("DonorTimeFrameCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DonorTimeFrameCode must already hold a code. Value is looked up in its List and
                ' stored through the ICode property above.
                DonorTimeFrameCode = DonorTimeFrameCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The threshold is only stored; nothing in this class compares an amount against it. A
        ''' Decimal keeps its exact value, for example 1000.50.
        ''' </summary>
        Public Overridable Property MajorDonorThresholdAmount() As Decimal Implements IApplicationOrganizationUnit.MajorDonorThresholdAmount
            Get
                Return CType(Getter("MajorDonorThresholdAmount"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Setter("MajorDonorThresholdAmount", value)
            End Set
        End Property


        Public Overridable Property IncludeSoftCreditsInDonorClassFlag() As Boolean Implements IApplicationOrganizationUnit.IncludeSoftCreditsInDonorClassFlag
            Get
                Return CType(Getter("IncludeSoftCreditsInDonorClassFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("IncludeSoftCreditsInDonorClassFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' The three donor class flags here are separate keys and can be combined freely. This
        ''' class does not compute any donor class from them.
        ''' </summary>
        Public Overridable Property IncludePledgesInDonorGivingClassFlag() As Boolean Implements IApplicationOrganizationUnit.IncludePledgesInDonorGivingClassFlag
            Get
                Return CType(Getter("IncludePledgesInDonorGivingClassFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("IncludePledgesInDonorGivingClassFlag", value)
            End Set
        End Property


        Public Overridable Property IncludePlannedGivingInDonorGivingClassFlag() As Boolean Implements IApplicationOrganizationUnit.IncludePlannedGivingInDonorGivingClassFlag
            Get
                Return CType(Getter("IncludePlannedGivingInDonorGivingClassFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("IncludePlannedGivingInDonorGivingClassFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Setting this flag leaves AddressTerritorySourceCode and SalesTerritoryCustomerTypeCode
        ''' as they are. The class keeps no rule tying them together.
        ''' </summary>
        Public Overridable Property AutoAssignSalesTerritoryFlag() As Boolean Implements IApplicationOrganizationUnit.AutoAssignSalesTerritoryFlag
            Get
                Return CType(Getter("AutoAssignSalesTerritoryFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("AutoAssignSalesTerritoryFlag", value)
            End Set
        End Property

        Public Overridable Property AddressTerritorySourceCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.AddressTerritorySourceCode
            Get
                Return CType(Getter("AddressTerritorySourceCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("AddressTerritorySourceCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property AddressTerritorySourceCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.AddressTerritorySourceCodeString
            Get
                Return CType(Getter("AddressTerritorySourceCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' AddressTerritorySourceCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                AddressTerritorySourceCode = AddressTerritorySourceCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property SalesTerritoryCustomerTypeCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.SalesTerritoryCustomerTypeCode
            Get
                Return CType(Getter("SalesTerritoryCustomerTypeCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("SalesTerritoryCustomerTypeCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property SalesTerritoryCustomerTypeCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.SalesTerritoryCustomerTypeCodeString
            Get
                Return CType(Getter("SalesTerritoryCustomerTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' SalesTerritoryCustomerTypeCode must already hold a code. Value is looked up in
                ' its List and stored through the ICode property above.
                SalesTerritoryCustomerTypeCode = SalesTerritoryCustomerTypeCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property SalesCalculationMethodCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.SalesCalculationMethodCode
            Get
                Return CType(Getter("SalesCalculationMethodCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("SalesCalculationMethodCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property SalesCalculationMethodCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.SalesCalculationMethodCodeString
            Get
                Return CType(Getter("SalesCalculationMethodCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' SalesCalculationMethodCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                SalesCalculationMethodCode = SalesCalculationMethodCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property NetSalesSubtractsCouponAmountFlag() As Boolean Implements IApplicationOrganizationUnit.NetSalesSubtractsCouponAmountFlag
            Get
                Return CType(Getter("NetSalesSubtractsCouponAmountFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("NetSalesSubtractsCouponAmountFlag", value)
            End Set
        End Property


        Public Overridable ReadOnly Property WebProductListing() As ICalmedorWebProductViewList Implements IApplicationOrganizationUnit.WebProductListing
            Get
                ' The CType cast fails with InvalidCastException if the keyed object does not
                ' implement ICalmedorWebProductViewList.
                Return CType(Getter("WebProductListing"), ICalmedorWebProductViewList)
            End Get
        End Property


        Public Overridable ReadOnly Property AbstractReviewProcessBases() As IAbstractReviewProcessBases Implements IApplicationOrganizationUnit.AbstractReviewProcessBases
            Get
                Return CType(Getter("AbstractReviewProcessBases"), IAbstractReviewProcessBases)
            End Get
        End Property


        Public Overridable ReadOnly Property OrganizationInfo() As IApplicationOrganization Implements IApplicationOrganizationUnit.OrganizationInfo
            Get
                ' Read by key and not kept in step with OrganizationId by this class. Reading it
                ' after setting the id shows whatever Getter returns.
                Return CType(Getter("OrganizationInfo"), IApplicationOrganization)
            End Get
        End Property


        Public Overridable ReadOnly Property FundEventAccounts() As IFundRaisingEventAccounts Implements IApplicationOrganizationUnit.FundEventAccounts
            Get
                Return CType(Getter("FundEventAccounts"), IFundRaisingEventAccounts)
            End Get
        End Property


        Public Overridable ReadOnly Property FundRaisingEventMasters() As IFundRaisingEventMasters Implements IApplicationOrganizationUnit.FundRaisingEventMasters
            Get
                Return CType(Getter("FundRaisingEventMasters"), IFundRaisingEventMasters)
            End Get
        End Property


        Public Overridable ReadOnly Property EventTeamLinkView() As IFundRaisingEventTeamLinkViewList Implements IApplicationOrganizationUnit.EventTeamLinkView
            Get
                Return CType(Getter("EventTeamLinkView"), IFundRaisingEventTeamLinkViewList)
            End Get
        End Property


        ''' <summary>
        ''' Starts empty. Because it is kept in a field, it is not among the names sorted in
        ''' PropertyDescriptors.
        ''' </summary>
        Friend _MarketingListCode As String = String.Empty
        ''' <summary>
        ''' A plain field. Assigning a code here does not load MarketingListDetails, which keeps
        ''' whatever was last assigned to it.
        ''' </summary>
        Public Overridable Property MarketingListCode() As String Implements IApplicationOrganizationUnit.MarketingListCode
            Get
                Return _MarketingListCode
            End Get
            Set(ByVal value As String)
                _MarketingListCode = value
            End Set
        End Property


        ''' <summary>
        ''' Nothing until assigned. It is held in a field, not a keyed value.
        ''' </summary>
        Friend _MarketingListDetails As IMarketingListDetails
        ''' <summary>
        ''' Any IMarketingListDetails may be assigned, including Nothing. The setter stores the
        ''' reference itself, so later changes to that object are seen through this property.
        ''' </summary>
        Public Overridable Property MarketingListDetails() As IMarketingListDetails Implements IApplicationOrganizationUnit.MarketingListDetails
            Get
                Return _MarketingListDetails
            End Get
            Set(ByVal value As IMarketingListDetails)
                _MarketingListDetails = value
            End Set
        End Property


        Public Overridable ReadOnly Property AuctionItems() As IFundRaisingAuctionItemViewList Implements IApplicationOrganizationUnit.AuctionItems
            Get
                Return CType(Getter("AuctionItems"), IFundRaisingAuctionItemViewList)
            End Get
        End Property


        Public Overridable ReadOnly Property EventDefaultMaps() As IFundRaisingEventDefaultMaps Implements IApplicationOrganizationUnit.EventDefaultMaps
            Get
                Return CType(Getter("EventDefaultMaps"), IFundRaisingEventDefaultMaps)
            End Get
        End Property


        Public Overridable Property DefaultPackageStatusCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultPackageStatusCode
            Get
                Return CType(Getter("DefaultPackageStatusCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultPackageStatusCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultPackageStatusCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultPackageStatusCodeString
            Get
                Return CType(Getter("DefaultPackageStatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultPackageStatusCode must already hold a code. Value is looked up in its
                ' List and stored through the ICode property above.
                DefaultPackageStatusCode = DefaultPackageStatusCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Stored as text under its own key. Nothing in this class checks it against answers or
        ''' other settings.
        ''' </summary>
        Public Overridable Property SubAuditPersonalQuestion() As String Implements IApplicationOrganizationUnit.SubAuditPersonalQuestion
            Get
                Return CType(Getter("SubAuditPersonalQuestion"), String)
            End Get
            Set(ByVal value As String)
                Setter("SubAuditPersonalQuestion", value)
            End Set
        End Property


        ''' <summary>
        ''' An Integer with no lower bound here, so a negative threshold is stored as given.
        ''' </summary>
        Public Overridable Property DefaultMeetingLimitedSeatsThreshold() As Integer Implements IApplicationOrganizationUnit.DefaultMeetingLimitedSeatsThreshold
            Get
                Return CType(Getter("DefaultMeetingLimitedSeatsThreshold"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("DefaultMeetingLimitedSeatsThreshold", value)
            End Set
        End Property


        ''' <summary>
        ''' Kept apart from DefaultMeetingLimitedSeatsThreshold; the two thresholds share no key.
        ''' </summary>
        Public Overridable Property DefaultInventoryLimitedQuantityThreshold() As Integer Implements IApplicationOrganizationUnit.DefaultInventoryLimitedQuantityThreshold
            Get
                Return CType(Getter("DefaultInventoryLimitedQuantityThreshold"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("DefaultInventoryLimitedQuantityThreshold", value)
            End Set
        End Property


        Public Overridable Property DefaultInventoryWebDisplayOutOfStockFlag() As Boolean Implements IApplicationOrganizationUnit.DefaultInventoryWebDisplayOutOfStockFlag
            Get
                Return CType(Getter("DefaultInventoryWebDisplayOutOfStockFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("DefaultInventoryWebDisplayOutOfStockFlag", value)
            End Set
        End Property


        Public Overridable ReadOnly Property ApplicationQuestions() As IApplicationQuestions Implements IApplicationOrganizationUnit.ApplicationQuestions
            Get
                Return CType(Getter("ApplicationQuestions"), IApplicationQuestions)
            End Get
        End Property


        Public Overridable ReadOnly Property Badges() As IMeetingBadgeConfigMasters Implements IApplicationOrganizationUnit.Badges
            Get
                ' Badges is the collection, and DefaultBadgeId below is a separate field. This
                ' class does not check that the id names a member of Badges.
                Return CType(Getter("Badges"), IMeetingBadgeConfigMasters)
            End Get
        End Property


        ''' <summary>
        ''' Reads 0 until code in this assembly sets _DefaultBadgeId. No setter is exposed.
        ''' </summary>
        Friend _DefaultBadgeId As Long
        ''' <summary>
        ''' CopyDefaultBadgeConfiguration near the end throws, so it never changes this value in
        ''' this class.
        ''' </summary>
        Public Overridable ReadOnly Property DefaultBadgeId() As Long Implements IApplicationOrganizationUnit.DefaultBadgeId
            Get
                Return _DefaultBadgeId
            End Get
        End Property


        ''' <summary>
        ''' The twelve CalculateDiscountFor flags each have their own key. They appear in
        ''' propertySort in declaration order, from CRT through PCK.
        ''' </summary>
        Public Overridable Property CalculateDiscountForCRT() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForCRT
            Get
                Return CType(Getter("CalculateDiscountForCRT"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForCRT", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForMBR() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForMBR
            Get
                Return CType(Getter("CalculateDiscountForMBR"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForMBR", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForMISC() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForMISC
            Get
                Return CType(Getter("CalculateDiscountForMISC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForMISC", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForMTG() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForMTG
            Get
                Return CType(Getter("CalculateDiscountForMTG"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForMTG", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForSUB() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForSUB
            Get
                Return CType(Getter("CalculateDiscountForSUB"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForSUB", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForTRN() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForTRN
            Get
                Return CType(Getter("CalculateDiscountForTRN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForTRN", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForXBT() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForXBT
            Get
                Return CType(Getter("CalculateDiscountForXBT"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForXBT", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForADV() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForADV
            Get
                Return CType(Getter("CalculateDiscountForADV"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForADV", value)
            End Set
        End Property


        ''' <summary>
        ''' Setting one CalculateDiscountFor flag never changes another; there is no combined switch
        ''' in this class.
        ''' </summary>
        Public Overridable Property CalculateDiscountForECD() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForECD
            Get
                Return CType(Getter("CalculateDiscountForECD"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForECD", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForFAC() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForFAC
            Get
                Return CType(Getter("CalculateDiscountForFAC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForFAC", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForINV() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForINV
            Get
                Return CType(Getter("CalculateDiscountForINV"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForINV", value)
            End Set
        End Property


        Public Overridable Property CalculateDiscountForPCK() As Boolean Implements IApplicationOrganizationUnit.CalculateDiscountForPCK
            Get
                Return CType(Getter("CalculateDiscountForPCK"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("CalculateDiscountForPCK", value)
            End Set
        End Property


        Public Overridable Property DefaultPurchasingGroupBillShipCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultPurchasingGroupBillShipCode
            Get
                Return CType(Getter("DefaultPurchasingGroupBillShipCode"), ICode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                Setter("DefaultPurchasingGroupBillShipCode", CType(Value, ICode))
            End Set
        End Property

        Public Shadows Property DefaultPurchasingGroupBillShipCodeString() As String Implements API.ApplicationInfo.IApplicationOrganizationUnit.DefaultPurchasingGroupBillShipCodeString
            Get
                Return CType(Getter("DefaultPurchasingGroupBillShipCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' DefaultPurchasingGroupBillShipCode must already hold a code. Value is looked up
                ' in its List and stored through the ICode property above.
                DefaultPurchasingGroupBillShipCode = DefaultPurchasingGroupBillShipCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Stored as text. This class does not parse or validate it as a URL.
        ''' </summary>
        Public Overridable Property OrganizationWebsiteURL() As String Implements IApplicationOrganizationUnit.OrganizationWebsiteURL
            Get
                Return CType(Getter("OrganizationWebsiteURL"), String)
            End Get
            Set(ByVal value As String)
                Setter("OrganizationWebsiteURL", value)
            End Set
        End Property


        ''' <summary>
        ''' UseFreeShippingFlag, FreeShippingOnlineOnly and FreeShippingDomesticOnly are separate
        ''' keys. This class does not force the two Only flags off when UseFreeShippingFlag is
        ''' False.
        ''' </summary>
        Public Overridable Property UseFreeShippingFlag() As Boolean Implements IApplicationOrganizationUnit.UseFreeShippingFlag
            Get
                Return CType(Getter("UseFreeShippingFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("UseFreeShippingFlag", value)
            End Set
        End Property


        Public Overridable Property FreeShippingOnlineOnly() As Boolean Implements IApplicationOrganizationUnit.FreeShippingOnlineOnly
            Get
                Return CType(Getter("FreeShippingOnlineOnly"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("FreeShippingOnlineOnly", value)
            End Set
        End Property


        Public Overridable Property FreeShippingDomesticOnly() As Boolean Implements IApplicationOrganizationUnit.FreeShippingDomesticOnly
            Get
                Return CType(Getter("FreeShippingDomesticOnly"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("FreeShippingDomesticOnly", value)
            End Set
        End Property


        ''' <summary>
        ''' The domestic and international descriptions are independent strings. This class does not
        ''' read them from the ship-via codes above.
        ''' </summary>
        Public Overridable Property FreeShippingDomesticShipViaDescription() As String Implements IApplicationOrganizationUnit.FreeShippingDomesticShipViaDescription
            Get
                Return CType(Getter("FreeShippingDomesticShipViaDescription"), String)
            End Get
            Set(ByVal value As String)
                Setter("FreeShippingDomesticShipViaDescription", value)
            End Set
        End Property


        Public Overridable Property FreeShippingInternationalShipViaDescription() As String Implements IApplicationOrganizationUnit.FreeShippingInternationalShipViaDescription
            Get
                Return CType(Getter("FreeShippingInternationalShipViaDescription"), String)
            End Get
            Set(ByVal value As String)
                Setter("FreeShippingInternationalShipViaDescription", value)
            End Set
        End Property


        Public Overridable ReadOnly Property FreeShippingPromotionTextList() As IOrderFreeShippingTextList Implements IApplicationOrganizationUnit.FreeShippingPromotionTextList
            Get
                Return CType(Getter("FreeShippingPromotionTextList"), IOrderFreeShippingTextList)
            End Get
        End Property


        ''' <summary>
        ''' Stored as given. This class neither caps it nor treats 0 specially.
        ''' </summary>
        Public Overridable Property MaxYearsOutToCreateRepeatingMeetings() As Integer Implements IApplicationOrganizationUnit.MaxYearsOutToCreateRepeatingMeetings
            Get
                Return CType(Getter("MaxYearsOutToCreateRepeatingMeetings"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("MaxYearsOutToCreateRepeatingMeetings", value)
            End Set
        End Property


        ''' <summary>
        ''' Set and read under its own key as a Long, and CType gives 0 when Getter returns Nothing.
        ''' </summary>
        Public Overridable Property MeetingGenericCalenderImageResourceId() As Long Implements IApplicationOrganizationUnit.MeetingGenericCalenderImageResourceId
            Get
                Return CType(Getter("MeetingGenericCalenderImageResourceId"), Long)
            End Get
            Set(ByVal value As Long)
                Setter("MeetingGenericCalenderImageResourceId", value)
            End Set
        End Property


        Public Overridable ReadOnly Property MeetingResourceInfo() As IApplicationResource Implements IApplicationOrganizationUnit.MeetingResourceInfo
            Get
                ' Comes from its own key, so this class doesn't look it up from
                ' MeetingGenericCalenderImageResourceId.
                Return CType(Getter("MeetingResourceInfo"), IApplicationResource)
            End Get
        End Property


        ''' <summary>
        ''' A day count stored as given. No range is enforced here, so a negative number passes
        ''' through.
        ''' </summary>
        Public Overridable Property EFT681ResultWaitDays() As Integer Implements IApplicationOrganizationUnit.EFT681ResultWaitDays
            Get
                Return CType(Getter("EFT681ResultWaitDays"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("EFT681ResultWaitDays", value)
            End Set
        End Property


        ''' <summary>
        ''' Every operation from here on throws NotImplementedException in this class. They are
        ''' Overridable so a derived class can supply the behaviour, and the message directs callers
        ''' to the base layer method.
        ''' </summary>
        Public Overridable Sub UpdateBOOrgUnit() Implements IApplicationOrganizationUnit.UpdateBOOrgUnit
            ' The exception carries only a message and no inner exception, so a caller's catch
            ' sees NotImplementedException directly.
            Throw New NotImplementedException(
                " UpdateBOOrgUnit is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Always throws here, so no batch collection is ever returned by this class.
        ''' </summary>
        Public Overridable Function SetCurrentECommerceBatch() As IARBatches Implements IApplicationOrganizationUnit.SetCurrentECommerceBatch
            ' Throw ends every path, so the function needs no Return. Callers expecting an
            ' IARBatches receive the exception instead of Nothing.
            Throw New NotImplementedException(
                " SetCurrentECommerceBatch is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws here. Application is not read.
        ''' </summary>
        Public Overridable Sub CopyTrsUserSetup(Application As String) Implements IApplicationOrganizationUnit.CopyTrsUserSetup

            ' The exception is raised before Application is used, so no argument, including
            ' Nothing, changes the outcome.
            Throw New NotImplementedException(
                " CopyTrsUserSetup is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Both CopyNotificationSetup overloads throw here, whichever is called.
        ''' </summary>
        Public Overridable Sub CopyNotificationSetup() Implements IApplicationOrganizationUnit.CopyNotificationSetup
            ' NotImplementedException derives from SystemException, so a caller's broad catch of
            ' Exception will catch this along with real failures.
            Throw New NotImplementedException(
                " CopyNotificationSetup is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub


        ''' <summary>
        ''' VB tells the two CopyNotificationSetup overloads apart by argument count, none versus
        ''' two Strings. Each maps to the matching interface overload.
        ''' </summary>
        Public Overridable Sub CopyNotificationSetup(EventCode As String, SubSystem As String) Implements IApplicationOrganizationUnit.CopyNotificationSetup
            ' Neither EventCode nor SubSystem is read before the throw, so an empty or Nothing
            ' argument makes no difference.
            Throw New NotImplementedException(
                " CopyNotificationSetup is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Parameterless. As with the other Copy methods, a derived class must override it for any
        ''' copying to happen.
        ''' </summary>
        Public Overridable Sub CopyAdvSetup() Implements IApplicationOrganizationUnit.CopyAdvSetup
            ' The message names CopyAdvSetup, so a logged message shows which member was called
            ' even without the stack trace.
            Throw New NotImplementedException(
                " CopyAdvSetup is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Always throws before any parameter is read, so no transcript is created and nothing is
        ''' returned.
        ''' </summary>
        Public Overridable Function CreateTranscriptFromUploadData(pintUploadBatchId As Integer,
            pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date,
            pstrIncludeRepeatTranscript As String) As Boolean Implements IApplicationOrganizationUnit.CreateTranscriptFromUploadData
            ' The five parameters are only declared. Because the throw comes first, values such as
            ' pdecCECredits of 0 or a default pdtCECreditDate are never looked at.
            Throw New NotImplementedException(
                " CreateTranscriptFromUploadData is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Returns Boolean by declaration, but a caller never sees True or False from this class,
        ''' only the exception.
        ''' </summary>
        Public Overridable Function RefreshTranscriptUpload() As Boolean Implements IApplicationOrganizationUnit.RefreshTranscriptUpload
            Throw New NotImplementedException(
                " RefreshTranscriptUpload is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws. The file named by pstrFileName is never opened here.
        ''' </summary>
        Public Overridable Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer,
            pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date,
            pstrAdHocDescr As String) As Boolean Implements IApplicationOrganizationUnit.UploadASCIIFile
            ' No file access happens here, so a missing or locked file produces no I/O exception;
            ' the NotImplementedException comes first.
            Throw New NotImplementedException(
                " UploadASCIIFile is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws, so no upload data is checked by this class.
        ''' </summary>
        Public Overridable Function ValidateUploadData(pintUploadBatchId As Integer, pstrCECreditType As String,
            pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean Implements IApplicationOrganizationUnit.ValidateUploadData
            ' pintUploadBatchId is an Integer here as in the other upload methods, and none of
            ' them reads UploadBatchId in this class.
            Throw New NotImplementedException(
                " ValidateUploadData is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws. No job id is produced here.
        ''' </summary>
        Public Overridable Function GetJobID() As Long Implements IApplicationOrganizationUnit.GetJobID
            ' The Long return type is never produced here, so a caller needing a job id depends on
            ' an override.
            Throw New NotImplementedException(
                " GetJobID is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' One of several ComputeFundGivingAnalysis overloads mapped to the same interface member
        ''' name. Every overload in this class throws, whatever the parameter list.
        ''' </summary>
        Public Overridable Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String,
            Filter As String) As DataTable Implements IApplicationOrganizationUnit.ComputeFundGivingAnalysis
            ' ComputeFundGivingAnalysis has five overloads here, with 2, 3, 4, 5 and 6 parameters,
            ' so VB chooses among them by argument count. This is the three-parameter form.
            Throw New NotImplementedException(
                " ComputeFundGivingAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Inside this method the parameters MasterCustomerId and SubCustomerId hide the class
        ''' properties of the same names. An override that wants the stored values must use Me.
        ''' </summary>
        Public Overridable Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String,
            Filter As String, MasterCustomerId As String, SubCustomerId As Integer) As DataTable Implements IApplicationOrganizationUnit.ComputeFundGivingAnalysis
            Throw New NotImplementedException(
                " ComputeFundGivingAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Caller sits between Filter and MasterCustomerId, so positional calls must follow that
        ''' order. The four-argument Caller form further down differs only by lacking the customer
        ''' pair.
        ''' </summary>
        Public Overridable Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String,
            Filter As String, Caller As String, MasterCustomerId As String, SubCustomerId As Integer) As _
            DataTable Implements IApplicationOrganizationUnit.ComputeFundGivingAnalysis
            Throw New NotImplementedException(
                " ComputeFundGivingAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' All three AssignValuesForPriceSummary overloads throw here, so PriceSummary is never
        ''' filled by them in this class.
        ''' </summary>
        Public Overridable Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, EndDate As Date,
            MasterCustomerID As String, SubCustomerId As Integer, LabelName As String, Type As String) Implements IApplicationOrganizationUnit.AssignValuesForPriceSummary

            ' The three AssignValuesForPriceSummary overloads take seven, four and five arguments,
            ' so VB picks one by count alone.
            Throw New NotImplementedException(
                " AssignValuesForPriceSummary is not implemeted in the generated layer.  Please use the base layer method."
                )
        End Sub


        ''' <summary>
        ''' The only four-parameter form. Its last argument is a Long Id instead of customer or
        ''' order details.
        ''' </summary>
        Public Overridable Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, EndDate As Date,
            Id As Long) Implements IApplicationOrganizationUnit.AssignValuesForPriceSummary
            Throw New NotImplementedException(
                " AssignValuesForPriceSummary is not implemeted in the generated layer.  Please use the base layer method."
                )
        End Sub

        ''' <summary>
        ''' The parameter is spelled Enddate here and EndDate in the other overloads. VB names are
        ''' case-insensitive, so named arguments work the same for all three.
        ''' </summary>
        Public Overridable Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, Enddate As Date,
            OrderNo As String, Type As String) Implements IApplicationOrganizationUnit.AssignValuesForPriceSummary
            Throw New NotImplementedException(
                " AssignValuesForPriceSummary is not implemeted in the generated layer.  Please use the base layer method."
                )
        End Sub

        ''' <summary>
        ''' Always throws. AdvertisingProductDefaults is not touched here.
        ''' </summary>
        Public Overridable Sub SynchronizeAdvertisingProductDefaults() Implements IApplicationOrganizationUnit.SynchronizeAdvertisingProductDefaults
            Throw New NotImplementedException(
                " SynchronizeAdvertisingProductDefaults is not implemeted in the generated layer.  Please use the base layer method."
                )

        End Sub

        ''' <summary>
        ''' Four-parameter form: Caller is the only addition to the three-parameter overload.
        ''' </summary>
        Public Overridable Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String,
            Filter As String, Caller As String) As DataTable Implements IApplicationOrganizationUnit.ComputeFundGivingAnalysis
            Throw New NotImplementedException(
                " ComputeFundGivingAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The only overload that does not start with AddCustomerInfo, so two String arguments
        ''' select it unambiguously.
        ''' </summary>
        Public Overridable Function ComputeFundGivingAnalysis(HouseholdID As String,
            Filter As String) As DataTable Implements IApplicationOrganizationUnit.ComputeFundGivingAnalysis
            Throw New NotImplementedException(
                " ComputeFundGivingAnalysis is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws. No badge configuration is copied between the source and target units
        ''' here.
        ''' </summary>
        Public Overridable Sub CopyDefaultBadgeConfiguration(SourceOrg As String, SourceOrgUnit As String,
            TargetOrg As String, TargetOrgUnit As String) Implements IApplicationOrganizationUnit.CopyDefaultBadgeConfiguration
            ' All four identifiers are plain Strings, so argument order matters: SourceOrg,
            ' SourceOrgUnit, TargetOrg, TargetOrgUnit. Swapping source with target would not be
            ' caught by the compiler.
            Throw New NotImplementedException(
                " CopyDefaultBadgeConfiguration is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Always throws. FilePath is not read, and MeetingGenericCalenderImageResourceId is left
        ''' as it was.
        ''' </summary>
        Public Overridable Sub AddMeetingGenericCalenderImage(FilePath As String) Implements IApplicationOrganizationUnit.AddMeetingGenericCalenderImage
            Throw New NotImplementedException(
                " AddMeetingGenericCalenderImage is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Always throws. MeetingGenericCalenderImageResourceId is left as it was.
        ''' </summary>
        Public Overridable Sub DeleteMeetingGenericCalenderImage() Implements IApplicationOrganizationUnit.DeleteMeetingGenericCalenderImage
            ' Parameterless and paired with AddMeetingGenericCalenderImage. Both throw, so this
            ' class offers no way to add or remove the image.
            Throw New NotImplementedException(
                " DeleteMeetingGenericCalenderImage is not implemeted in the generated layer.  Please use the base layer method.")

        End Sub

        ''' <summary>
        ''' Returns this type's bindable property descriptors in a fixed order. It is Shared, so it
        ''' needs no instance and reads no row values.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' These names set the order of the returned descriptors. Code properties are listed
            ' under their base name, not the String variant. Any bindable property not named here
            ' comes after the listed ones in alphabetical order. That includes a String variant, a
            ' collection property, or a field-backed property such as UploadBatchId. A misspelt
            ' name matches nothing and is skipped without error, so the property it was meant for
            ' drops to the alphabetical tail instead of its slot.
            Dim propertySort As String() = {"OrganizationId", "OrganizationUnitId", "OrganizationUnitName", "ActiveFlag",
                                            "PayableAccount", "UnappliedReceiptAccount", "ReceiptTransferAccount",
                                            "CurrencyCorrelationAccount", "UnearnedIncomeAccount",
                                            "InternalDomesticShipVia", _
                                            "InternalForeignShipVia", "WebDomesticShipVia", "WebForeignShipVia",
                                            "ShippingCalculationCode", "GSTNumber", "ClosestWarehouseFlag", _
                                            "UseActivityFlag", "UseNotificationFlag", "ImageId", "AddedBy", "AddedOn",
                                            "ChangedBy", "ChangedOn", "ConcurrencyId", "SoftCreditToSolicitorFlag", _
                                            "RecalculateCostFlag", "DirectInventoryUpdateFlag", "MasterCustomerId",
                                            "SubCustomerId",
                                            "DefaultFinancialAnalysis", "IncludeFooterFlag", "EmailFooter",
                                            "TaxShippingFlag", "DefaultIndivCreditLimit", _
                                            "DefaultCompCreditLimit", "CommitInventoryFlag", "CommitMeetingInventoryFlag",
                                            "DefaultAdvertisingAgencyDiscPercent", "SegmentControlFlag", _
                                            "WebSegmentControlFlag", "SoftCreditToHouseholdFlag", "TaxControl",
                                            "TaxLevelCode", _
                                            "DefaultBillMeStatusCode", "BillMePurchaseOrderRequiredFlag",
                                            "DefaultSubStatusCode", _
                                            "DefaultMscStatusCode", "DefaultMembershipStatusCode",
                                            "DefaultMeetingStatusCode", _
                                            "DefaultInventoryStatusCode", "DefaultFundRaisingStatusCode",
                                            "DefaultFacilityStatusCode", _
                                            "DefaultExhibitionStatusCode", "DefaultCertificationStatusCode",
                                            "DefaultAdvertisingStatusCode", _
                                            "GrantHardCreditCode", "GrantSoftCreditCode", "NonPledgeCreditCode",
                                            "PledgeCreditCode", "DefaultECDStatusCode", _
                                            "MemberDonationHardCreditCode", "MemberDonationSoftCreditCode",
                                            "AutoCreateMatchingGiftPledgeFlag", _
                                            "MatchingGiftCreationCode", "PublisherStatementEndMonth",
                                            "DonorTimeFrameCode", "MajorDonorThresholdAmount", _
                                            "IncludeSoftCreditsInDonorClassFlag", "IncludePledgesInDonorGivingClassFlag",
                                            "IncludePlannedGivingInDonorGivingClassFlag",
                                            "AutoAssignSalesTerritoryFlag", "AddressTerritorySourceCode", _
                                            "SalesTerritoryCustomerTypeCode", "SalesCalculationMethodCode",
                                            "NetSalesSubtractsCouponAmountFlag", "DefaultPackageStatusCode", _
                                            "SubAuditPersonalQuestion", "DefaultMeetingLimitedSeatsThreshold",
                                            "DefaultInventoryLimitedQuantityThreshold",
                                            "DefaultInventoryWebDisplayOutOfStockFlag", "CalculateDiscountForCRT", _
                                            "CalculateDiscountForMBR", "CalculateDiscountForMISC",
                                            "CalculateDiscountForMTG", _
                                            "CalculateDiscountForSUB", "CalculateDiscountForTRN",
                                            "CalculateDiscountForXBT", _
                                            "CalculateDiscountForADV", "CalculateDiscountForECD",
                                            "CalculateDiscountForFAC", _
                                            "CalculateDiscountForINV", "CalculateDiscountForPCK",
                                            "DefaultPurchasingGroupBillShipCode", _
                                            "OrganizationWebsiteURL", "UseFreeShippingFlag", "FreeShippingOnlineOnly",
                                            "FreeShippingDomesticOnly", _
                                            "FreeShippingDomesticShipViaDescription",
                                            "FreeShippingInternationalShipViaDescription", _
                                            "MaxYearsOutToCreateRepeatingMeetings",
                                            "MeetingGenericCalenderImageResourceId", _
                                            "EFT681ResultWaitDays"}

            ' VB array bounds are upper bounds, so attributes(0) holds exactly one element, at
            ' index 0.
            Dim attributes(0) As Attribute
            ' Only descriptors that carry BindableAttribute(True) pass this filter. A property
            ' without it is left out entirely, whatever its place in propertySort.
            attributes(0) = New BindableAttribute(True)
            ' Descriptors come from the type the application maps to IApplicationOrganizationUnit,
            ' not from GetType(ApplicationOrganizationUnit), so the result follows that mapping.
            Dim orig As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties(
                [Global].App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnit)), attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection and leaves orig
            ' unchanged. Listed names come first in array order, and the rest follow in the
            ' default alphabetical sort. For example, OrganizationId and OrganizationUnitId come
            ' first. An unlisted bindable property named Addresses would come after
            ' EFT681ResultWaitDays, not at the top.
            Return orig.Sort(propertySort)
        End Function
    End Class

End Namespace
