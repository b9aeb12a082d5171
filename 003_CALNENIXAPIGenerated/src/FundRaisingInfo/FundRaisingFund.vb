' Exposes a fundraising fund record as a typed business object. Every property forwards to the
' inherited Getter or Setter with its field name as the key and converts the returned Object to
' the declared type. Code-valued fields come in pairs: an ICode property, and a non-browsable
' String twin that reads the same key with an extra True argument and writes by looking the text
' up in the current code's List. Related collections and customer records are read-only lookups
' under their own keys. PropertyDescriptors supplies the bindable properties in a fixed display
' order for data binding.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.ProductInfo
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

    ''' <summary>
    ''' Holds no fields of its own. All state lives behind the inherited Getter and Setter, so
    ''' marking the class Serializable only works together with the deserialization constructor
    ''' below, which hands the stream to the base class.
    ''' </summary>
    <Serializable()> _
    <Global.System.ComponentModel.Description("FundRaising Fund")> _
    Public Class FundRaisingFund
        Inherits BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund

        ''' <summary>
        ''' Parameterless form with no container, row or schema. Any field access then depends
        ''' entirely on what the base class sets up by default.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection without a backing row, passing Nothing for the row
        ''' so the base class decides how to start an empty record.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside a collection. Reads and writes by key
        ''' then go against that row through the base class.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container. It is used where only the
        ''' field layout is known.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Uses the standard serialization constructor signature so the runtime can rebuild the
        ''' object. It forwards both arguments untouched because the base class owns all stored
        ''' values.
        ''' </summary>
        Public Sub New(
          ByVal info As SerializationInfo,
          ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Reports FundRaisingFunds as the collection type for this object. It must match the
        ''' collection class that actually holds funds, or code that relies on ContainerType gets
        ''' the wrong type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(FundRaisingFunds)
            End Get
        End Property

        'OrganizationId Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.OrganizationId
            Get
                ' CStr of a Nothing result yields Nothing rather than an empty string, so callers
                ' should test for both.
                Return CStr(Me.Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                ' The key string must match the name used by the getter and by the
                ' PropertyDescriptors list, or reads and writes go to different fields.
                Me.Setter("OrganizationId", Value)
            End Set
        End Property

        'OrganizationUnitId Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.OrganizationUnitId
            Get
                Return CStr(Me.Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationUnitId", Value)
            End Set
        End Property

        'Fund Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property Fund() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.Fund
            Get
                ' The fund's own identifier string is read under the key "Fund", which differs
                ' from the property name pattern used for the other code fields.
                Return CStr(Me.Getter("Fund"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("Fund", Value)
            End Set
        End Property

        'Description Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.Description
            Get
                Return CStr(Me.Getter("Description"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("Description", Value)
            End Set
        End Property

        'ActiveFlag Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.ActiveFlag
            Get
                ' ActiveFlag is read-only here; no setter exists, so it cannot be changed through
                ' this type. CBool turns a Nothing result into False, so a missing value reads as
                ' inactive.
                Return CBool(Me.Getter("ActiveFlag"))
            End Get
        End Property


        'FundClassCode Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property FundClassCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.FundClassCode
            Get
                ' CType passes Nothing through unchanged but throws InvalidCastException if the
                ' stored object does not implement ICode.
                Return CType(Me.Getter("FundClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("FundClassCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' String twin of FundClassCode, hidden from property grids by Browsable(False). Both
        ''' members share the single stored value under "FundClassCode".
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)>
        Public Property FundClassCodeString() As String
            Get
                ' Reads the same key as FundClassCode but passes True as a second argument to
                ' Getter, so the text form comes from the base class rather than from calling a
                ' member on the ICode.
                Return CStr(Me.Getter("FundClassCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the List of the current FundClassCode, so a code
                ' object must already be present; if the getter returns Nothing this line throws
                ' NullReferenceException. The result is assigned through the property, so an
                ' override of FundClassCode's setter still runs.
                FundClassCode = FundClassCode.List(Value).ToCodeObject()
            End Set
        End Property
        'DateRestrictedFlag Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property DateRestrictedFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DateRestrictedFlag
            Get
                ' CBool maps a Nothing result to False, so an unset flag reads as not
                ' date-restricted.
                Return CBool(Me.Getter("DateRestrictedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DateRestrictedFlag", Value)
            End Set
        End Property

        'BeginDate Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property BeginDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.BeginDate
            Get
                ' CDate turns a Nothing result into the default Date, 1/1/0001, so an unset
                ' BeginDate reads as that value rather than failing.
                Return CDate(Me.Getter("BeginDate"))
            End Get
            Set(ByVal Value As Date)
                ' No check against EndDate happens here. Any ordering rule between BeginDate and
                ' EndDate is left to the base class or the caller.
                Me.Setter("BeginDate", Value)
            End Set
        End Property

        'EndDate Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property EndDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.EndDate
            Get
                ' Like BeginDate, an unset value reads as 1/1/0001 through CDate.
                Return CDate(Me.Getter("EndDate"))
            End Get
            Set(ByVal Value As Date)
                Me.Setter("EndDate", Value)
            End Set
        End Property

        'RestrictedFlag Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property RestrictedFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.RestrictedFlag
            Get
                ' Reads the general restriction flag. It is stored separately from
                ' DateRestrictedFlag and from the Restriction text, and nothing here keeps the
                ' three consistent.
                Return CBool(Me.Getter("RestrictedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("RestrictedFlag", Value)
            End Set
        End Property

        'Restriction Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property Restriction() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.Restriction
            Get
                Return CStr(Me.Getter("Restriction"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("Restriction", Value)
            End Set
        End Property

        'GoalAmount Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property GoalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.GoalAmount
            Get
                ' CDec maps a Nothing result to 0, so an unset goal reads as 0 rather than
                ' failing.
                Return CDec(Me.Getter("GoalAmount"))
            End Get
            Set(ByVal Value As Decimal)
                ' The value is stored as given; no range check is applied here, so negative
                ' amounts pass through to the base class.
                Me.Setter("GoalAmount", Value)
            End Set
        End Property

        'AddedBy Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.AddedBy
            Get
                ' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have getters only.
                ' They are readable here but not settable through this type.
                Return CStr(Me.Getter("AddedBy"))
            End Get
        End Property

        'AddedOn Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.AddedOn
            Get
                Return CDate(Me.Getter("AddedOn"))
            End Get
        End Property

        'ChangedBy Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.ChangedBy
            Get
                Return CStr(Me.Getter("ChangedBy"))
            End Get
        End Property

        'ChangedOn Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.ChangedOn
            Get
                Return CDate(Me.Getter("ChangedOn"))
            End Get
        End Property

        'ConcurrencyId Property
        <Global.System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.ConcurrencyId
            Get
                ' ConcurrencyId is hidden from property grids, yet it still appears in the
                ' PropertyDescriptors order list. CLng maps a Nothing result to 0.
                Return CLng(Me.Getter("ConcurrencyId"))
            End Get
        End Property

        'CustomerRecognitions Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property CustomerRecognitions() As IFundRaisingCustomerRecognitions Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.CustomerRecognitions
            Get
                ' Related collections are exposed read-only. The object returned comes from the
                ' base class under this key, and callers change its contents rather than replacing
                ' it.
                Return CType(Me.Getter("CustomerRecognitions"), IFundRaisingCustomerRecognitions)
            End Get
        End Property

        'PlannedGivings Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property PlannedGivings() As IFundRaisingPlannedGivings Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.PlannedGivings
            Get
                Return CType(Me.Getter("PlannedGivings"), IFundRaisingPlannedGivings)
            End Get
        End Property

        'Proposals Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property Proposals() As IFundRaisingProposals Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.Proposals
            Get
                Return CType(Me.Getter("Proposals"), IFundRaisingProposals)
            End Get
        End Property

        'MarketingMailMasters Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property MarketingMailMasters() As IMarketingMailMasters Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.MarketingMailMasters
            Get
                Return CType(Me.Getter("MarketingMailMasters"), IMarketingMailMasters)
            End Get
        End Property

        'Products Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property Products() As IProducts Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.Products
            Get
                ' The product collection is fetched under "Products". This is distinct from
                ' CreateGiftProduct below, which does no lookup in this layer.
                Return CType(Me.Getter("Products"), IProducts)
            End Get
        End Property

        'RecognitionStructureInfo Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property RecognitionStructureInfo() As IFundRaisingRecognitionStructure Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.RecognitionStructureInfo
            Get
                ' The RecognitionStructureInfo object and the RecognitionStructure code below use
                ' separate keys. Reading one does not go through the other.
                Return CType(Me.Getter("RecognitionStructureInfo"), IFundRaisingRecognitionStructure)
            End Get
        End Property

        'RecognitionStructure Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property RecognitionStructure() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.RecognitionStructure
            Get
                Return CType(Me.Getter("RecognitionStructure"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("RecognitionStructure", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property RecognitionStructureString() As String
            Get
                ' Same pattern as FundClassCodeString: it reads the RecognitionStructure key with
                ' the extra True argument.
                Return CStr(Me.Getter("RecognitionStructure", True))
            End Get
            Set(ByVal Value As String)
                ' Needs a non-Nothing RecognitionStructure to reach its List; the matched entry is
                ' turned back into an ICode and stored through the property setter.
                RecognitionStructure = RecognitionStructure.List(Value).ToCodeObject()
            End Set
        End Property
        'TributeTypeCode Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property TributeTypeCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributeTypeCode
            Get
                Return CType(Me.Getter("TributeTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("TributeTypeCode", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property TributeTypeCodeString() As String
            Get
                Return CStr(Me.Getter("TributeTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the current TributeTypeCode's List, so a tribute type code
                ' object must exist before a string can be assigned.
                TributeTypeCode = TributeTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        'InTributeToDescription Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property InTributeToDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.InTributeToDescription
            Get
                Return CStr(Me.Getter("InTributeToDescription"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("InTributeToDescription", Value)
            End Set
        End Property

        'InTributeToMasterCustomer Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property InTributeToMasterCustomer() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.InTributeToMasterCustomer
            Get
                ' The tributee is identified by two separate fields, a master customer string and
                ' a sub customer integer. Each is read and written independently under its own
                ' key.
                Return CStr(Me.Getter("InTributeToMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("InTributeToMasterCustomer", Value)
            End Set
        End Property

        'InTributeToSubCustomer Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property InTributeToSubCustomer() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.InTributeToSubCustomer
            Get
                ' CInt throws OverflowException if the stored value is outside the Integer range,
                ' for example 3000000000, and maps Nothing to 0.
                Return CInt(Me.Getter("InTributeToSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("InTributeToSubCustomer", Value)
            End Set
        End Property

        'TributePrimaryContactMasterCustomer Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property TributePrimaryContactMasterCustomer() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactMasterCustomer
            Get
                Return CStr(Me.Getter("TributePrimaryContactMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("TributePrimaryContactMasterCustomer", Value)
            End Set
        End Property

        'TributePrimaryContactSubCustomer Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property TributePrimaryContactSubCustomer() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactSubCustomer
            Get
                ' Paired with TributePrimaryContactMasterCustomer in the same way as the
                ' InTributeTo fields. CInt again maps Nothing to 0.
                Return CInt(Me.Getter("TributePrimaryContactSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("TributePrimaryContactSubCustomer", Value)
            End Set
        End Property

        'TributePrimaryContactAddressId Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable Property TributePrimaryContactAddressId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactAddressId
            Get
                ' CLng accepts the full Long range, so an address id such as 3000000000 reads back
                ' without overflow.
                Return CLng(Me.Getter("TributePrimaryContactAddressId"))
            End Get
            Set(ByVal Value As Long)
                Me.Setter("TributePrimaryContactAddressId", Value)
            End Set
        End Property

        'TributePrimaryContactAddressTypeCode Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property TributePrimaryContactAddressTypeCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactAddressTypeCode
            Get
                Return CType(Me.Getter("TributePrimaryContactAddressTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("TributePrimaryContactAddressTypeCode", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property TributePrimaryContactAddressTypeCodeString() As String
            Get
                ' Reads the address type code's text form with the extra True argument, like the
                ' other String twins.
                Return CStr(Me.Getter("TributePrimaryContactAddressTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Requires an existing TributePrimaryContactAddressTypeCode to reach its List
                ' before the text can be resolved to a code object.
                TributePrimaryContactAddressTypeCode = TributePrimaryContactAddressTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        'AccountDefaults Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property AccountDefaults() As IFundRaisingFundProductAccountDefault Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.AccountDefaults
            Get
                ' Returns a single IFundRaisingFundProductAccountDefault object under the plural
                ' key "AccountDefaults", not a collection type.
                Return CType(Me.Getter("AccountDefaults"), IFundRaisingFundProductAccountDefault)
            End Get
        End Property

        'InTributeToCustomerInfo Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property InTributeToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.InTributeToCustomerInfo
            Get
                ' The customer object is fetched under its own key. It is not rebuilt here from
                ' InTributeToMasterCustomer and InTributeToSubCustomer.
                Return CType(Me.Getter("InTributeToCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        'TributePrimaryContactCustomerInfo Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property TributePrimaryContactCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactCustomerInfo
            Get
                Return CType(Me.Getter("TributePrimaryContactCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        'TributePrimaryContactAddressInfo Property
        <Global.System.ComponentModel.Description("")> _
        Public Overridable ReadOnly Property TributePrimaryContactAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.TributePrimaryContactAddressInfo
            Get
                ' Returns address detail under its own key, separate from
                ' TributePrimaryContactAddressId and the address type code.
                Return CType(Me.Getter("TributePrimaryContactAddressInfo"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            End Get
        End Property

        'DefaultSoftCreditAckStandardLetterId Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property DefaultSoftCreditAckStandardLetterId() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultSoftCreditAckStandardLetterId
            Get
                Return CType(Me.Getter("DefaultSoftCreditAckStandardLetterId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("DefaultSoftCreditAckStandardLetterId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Unlike the earlier String twins, this one and the three after it also implement members
        ''' of IFundRaisingFund, so interface callers can set these codes by text.
        ''' </summary>
        <Global.System.ComponentModel.Browsable(False)>
        Public Property DefaultSoftCreditAckStandardLetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultSoftCreditAckStandardLetterIdString
            Get
                Return CStr(Me.Getter("DefaultSoftCreditAckStandardLetterId", True))
            End Get
            Set(ByVal Value As String)
                ' Through the interface as well, setting this text needs a current
                ' DefaultSoftCreditAckStandardLetterId to supply the List for lookup.
                DefaultSoftCreditAckStandardLetterId = DefaultSoftCreditAckStandardLetterId.List(Value).ToCodeObject()
            End Set
        End Property
        'DefaultHardCreditAckStandardLetterId Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property DefaultHardCreditAckStandardLetterId() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultHardCreditAckStandardLetterId
            Get
                Return CType(Me.Getter("DefaultHardCreditAckStandardLetterId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("DefaultHardCreditAckStandardLetterId", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property DefaultHardCreditAckStandardLetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultHardCreditAckStandardLetterIdString
            Get
                Return CStr(Me.Getter("DefaultHardCreditAckStandardLetterId", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the hard-credit letter text against the current hard-credit code's
                ' List, never the soft-credit one, even though both hold letter identifiers.
                DefaultHardCreditAckStandardLetterId = DefaultHardCreditAckStandardLetterId.List(Value).ToCodeObject()
            End Set
        End Property
        'DefaultSalutationCode Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property DefaultSalutationCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultSalutationCode
            Get
                Return CType(Me.Getter("DefaultSalutationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("DefaultSalutationCode", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property DefaultSalutationCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultSalutationCodeString
            Get
                Return CStr(Me.Getter("DefaultSalutationCode", True))
            End Get
            Set(ByVal Value As String)
                ' The salutation code must be present before its String twin can be set, because
                ' the lookup starts from it.
                DefaultSalutationCode = DefaultSalutationCode.List(Value).ToCodeObject()
            End Set
        End Property
        'DefaultAckLetterSignorCode Property
        <Global.System.ComponentModel.Description("")>
        Public Overridable Property DefaultAckLetterSignorCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultAckLetterSignorCode
            Get
                Return CType(Me.Getter("DefaultAckLetterSignorCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("DefaultAckLetterSignorCode", Value)
            End Set
        End Property
        <Global.System.ComponentModel.Browsable(False)>
        Public Property DefaultAckLetterSignorCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.DefaultAckLetterSignorCodeString
            Get
                Return CStr(Me.Getter("DefaultAckLetterSignorCode", True))
            End Get
            Set(ByVal Value As String)
                ' Same precondition for the signor code: assigning text while
                ' DefaultAckLetterSignorCode is Nothing throws before anything is stored.
                DefaultAckLetterSignorCode = DefaultAckLetterSignorCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Satisfies the interface member, but this layer does no work. It is Overridable, so a
        ''' derived type supplies the real behavior.
        ''' </summary>
        Public Overridable Function CreateGiftProduct(ByVal ProductCode As String, ByVal Description As String, ByVal GiftType As String, ByVal AvailableDate As Date, ByVal Amount As Decimal, ByVal Campaign As String, ByVal CampaignExclusiveFlag As Boolean, ByVal Appeal As String, ByVal AppealExclusiveFlag As Boolean, ByVal CreateMatchingGift As Boolean) As String _
Implements CALNENIX.API.FundRaisingInfo.IFundRaisingFund.CreateGiftProduct
            ' Every call made directly on this type raises NotImplementedException, whatever
            ' arguments are passed.
            Throw New Global.System.NotImplementedException(" CreateGiftProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


        ''' <summary>
        ''' Builds the bindable property set for this fund's API type and orders it by a fixed name
        ''' list. Binding consumers then see fields in the same order every time.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The order of this array becomes the display order. The collection-valued and Info
            ' properties and the non-interface String twins are left out, so any of them that come
            ' back from the lookup follow the listed names alphabetically.
            Dim props As String() = {
                "OrganizationId",
                "OrganizationUnitId",
                "Fund",
                "Description",
                "ActiveFlag",
                "FundClassCode",
                "DateRestrictedFlag",
                "BeginDate",
                "EndDate",
                "RestrictedFlag",
                "Restriction",
                "GoalAmount",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId",
                "RecognitionStructure",
                "TributeTypeCode",
                "InTributeToDescription",
                "InTributeToMasterCustomer",
                "InTributeToSubCustomer",
                "TributePrimaryContactMasterCustomer",
                "TributePrimaryContactSubCustomer",
                "TributePrimaryContactAddressId",
            "TributePrimaryContactAddressTypeCode",
            "DefaultSoftCreditAckStandardLetterId",
            "DefaultHardCreditAckStandardLetterId",
            "DefaultSalutationCode",
            "DefaultAckLetterSignorCode"
        }
            ' Keeps only properties marked Bindable(True); properties lacking that mark are
            ' dropped from the result.
            Dim attrs = New System.Attribute() {
                    New BindableAttribute(True)
                }
            ' Looks up the concrete API type registered for IFundRaisingFund, not necessarily this
            ' class, and reads its properties through the shared type cache with the Bindable
            ' filter.
            Dim descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingFund)), attrs)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The
            ' listed names come first in array order, and the rest follow alphabetically. Listed
            ' names with no matching descriptor are skipped.
            Return descriptors.Sort(props)
        End Function
    End Class
End Namespace
