' Exposes one rate structure default record as a business object that declares no fields of its
' own: every property reads through the inherited Getter and writes through the inherited Setter,
' keyed by a field name string. Scalar properties carry ids, flags, dates and amounts, ICode
' properties carry coded lookups, and read-only ...Info properties return related customer,
' membership, product and fund raising objects. Each ICode property has a String twin that reads
' the same key with a True flag and writes by resolving text against the code's List. Constructors
' only forward to BusinessObject, and the shared PropertyDescriptors returns bindable descriptors
' in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MembershipInfo
Imports System.Runtime.Serialization



Namespace ProductInfo

    ''' <summary>
    ''' Serializable lets the runtime serializers accept instances, and the Description attribute
    ''' gives System.ComponentModel consumers the display text Rate Structure Default.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Rate Structure Default")> _
    Public Class RateStructureDefault
        Inherits BusinessObject
        Implements CALNENIX.API.ProductInfo.IRateStructureDefault

        ''' <summary>
        ''' Parameterless constructor that defers all setup to the BusinessObject default
        ''' constructor.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Binds the object to a containing collection but passes Nothing for the row, leaving the
        ''' base to decide how an object without a backing row is set up.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to both its collection and an existing DataRow, so the Getter and
        ''' Setter calls below work against whatever row the base keeps from this call.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row given here.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The (SerializationInfo, StreamingContext) signature is the one .NET serialization calls
        ''' for types that control their own serialization; it forwards both arguments unchanged to
        ''' the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member so the base sees RateStructureDefaults from the
        ''' Generated.ProductInfo namespace as the collection type for this class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(CALNENIX.API.Generated.ProductInfo.RateStructureDefaults)
            End Get
        End Property

#Region "Properties"

        ''' <summary>
        ''' Pattern for every plain property below: the getter passes a literal key to Getter and
        ''' the setter passes the same key with the value to Setter. The key, not the property name,
        ''' picks the field, so renaming a property without its string keeps the old field, and a
        ''' key typo fails only at run time.
        ''' </summary>
        Public Overridable Property RateStructureDefaultId() As Long Implements CALNENIX.API.ProductInfo.IRateStructureDefault.RateStructureDefaultId
            Get
                Return Getter("RateStructureDefaultId")
            End Get
            Set(ByVal Value As Long)
                Setter("RateStructureDefaultId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Organization ids are stored as String, while the record's own id just above is Long.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Kept separate from MemberOrganizationUnitId and ParentMemberOrganizationUnitId further
        ''' down, which use other keys and are ICode rather than String.
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        ''' <summary>
        ''' ICode-typed lookup field; RateStructureString next reads and writes the same
        ''' RateStructure key as text.
        ''' </summary>
        Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.RateStructure
            Get
                Return Getter("RateStructure")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateStructure", Value)
            End Set
        End Property
        ''' <summary>
        ''' Not Overridable, unlike the typed property; the getter passes True as Getter's second
        ''' argument on the RateStructure key, which is the only thing that sets it apart from the
        ''' typed getter.
        ''' </summary>
        Public Property RateStructureString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.RateStructureString
            Get
                Return Getter("RateStructure", true)
            End Get
            Set(ByVal Value As String)
                ' Reads the current RateStructure, asks its List for the entry matching the given
                ' text, turns that entry into a code object with ToCodeObject and assigns it
                ' through Me.RateStructure. Going through the property reuses the typed setter, so
                ' any override of RateStructure also runs, and the List is reached through the
                ' value held now, so RateStructure must already return an object.
                Me.RateStructure = Me.RateStructure.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' Plain text field, unrelated to the Description attribute on the class.
        ''' </summary>
        Public Overridable Property Description() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.Description
            Get
                Return Getter("Description")
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property
        ''' <summary>
        ''' Boolean flag read from the ActiveFlag key; nothing here filters inactive records.
        ''' </summary>
        Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ActiveFlag
            Get
                Return Getter("ActiveFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' Another ICode lookup paired with a String twin; both the typed and the text property act
        ''' on the single BillShipCode key.
        ''' </summary>
        Public Overridable Property BillShipCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.BillShipCode
            Get
                Return Getter("BillShipCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("BillShipCode", Value)
            End Set
        End Property
        Public Property BillShipCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.BillShipCodeString
            Get
                Return Getter("BillShipCode", true)
            End Get
            Set(ByVal Value As String)
                ' Same lookup path as RateStructureString: the text is resolved through the List
                ' of the BillShipCode value held now, then written back through the Overridable
                ' typed property.
                Me.BillShipCode = Me.BillShipCode.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' Customer class and status codes below come in two sets, one for the customer and one
        ''' prefixed Parent; each set uses its own keys, so writing one never changes the other.
        ''' </summary>
        Public Overridable Property CustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.CustomerClassCode
            Get
                Return Getter("CustomerClassCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CustomerClassCode", Value)
            End Set
        End Property
        Public Property CustomerClassCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.CustomerClassCodeString
            Get
                Return Getter("CustomerClassCode", true)
            End Get
            Set(ByVal Value As String)
                ' Text set through the current CustomerClassCode's List, then assigned through the
                ' typed property, so a subclass override of CustomerClassCode also sees it.
                Me.CustomerClassCode = Me.CustomerClassCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property CustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.CustomerStatusCode
            Get
                Return Getter("CustomerStatusCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CustomerStatusCode", Value)
            End Set
        End Property
        Public Property CustomerStatusCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.CustomerStatusCodeString
            Get
                Return Getter("CustomerStatusCode", true)
            End Get
            Set(ByVal Value As String)
                Me.CustomerStatusCode = Me.CustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' MasterCustomerId and SubCustomerId are two separate keys, a String and an Integer, set
        ''' independently; no code here checks that they match.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Integer, while the record id and the exhibition counts use Long; the Getter result is
        ''' converted to the declared type on return.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ProductInfo.IRateStructureDefault.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property
        Public Overridable Property MemberParentProduct() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MemberParentProduct
            Get
                Return Getter("MemberParentProduct")
            End Get
            Set(ByVal Value As String)
                Setter("MemberParentProduct", Value)
            End Set
        End Property
        Public Overridable Property MemberProductCode() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MemberProductCode
            Get
                Return Getter("MemberProductCode")
            End Get
            Set(ByVal Value As String)
                Setter("MemberProductCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The Parent... properties from here on mirror the customer and membership fields above
        ''' under keys with a Parent prefix, so parent and own values are stored side by side.
        ''' </summary>
        Public Overridable Property ParentCustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentCustomerClassCode
            Get
                Return Getter("ParentCustomerClassCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ParentCustomerClassCode", Value)
            End Set
        End Property
        Public Property ParentCustomerClassCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentCustomerClassCodeString
            Get
                Return Getter("ParentCustomerClassCode", true)
            End Get
            Set(ByVal Value As String)
                ' Resolved through the current ParentCustomerClassCode's List, not through
                ' CustomerClassCode, so each code keeps its own lookup list.
                Me.ParentCustomerClassCode = Me.ParentCustomerClassCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ParentCustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentCustomerStatusCode
            Get
                Return Getter("ParentCustomerStatusCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ParentCustomerStatusCode", Value)
            End Set
        End Property
        Public Property ParentCustomerStatusCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentCustomerStatusCodeString
            Get
                Return Getter("ParentCustomerStatusCode", true)
            End Get
            Set(ByVal Value As String)
                ' Same List lookup and typed reassignment as the other String setters, applied to
                ' ParentCustomerStatusCode.
                Me.ParentCustomerStatusCode = Me.ParentCustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ParentMasterCustomerId() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMasterCustomerId
            Get
                Return Getter("ParentMasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("ParentMasterCustomerId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Integer like SubCustomerId; it pairs with ParentMasterCustomerId only by naming, with no
        ''' check between them here.
        ''' </summary>
        Public Overridable Property ParentSubCustomerId() As Integer Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentSubCustomerId
            Get
                Return Getter("ParentSubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("ParentSubCustomerId", Value)
            End Set
        End Property
        Public Overridable Property ParentMemberParentProduct() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMemberParentProduct
            Get
                Return Getter("ParentMemberParentProduct")
            End Get
            Set(ByVal Value As String)
                Setter("ParentMemberParentProduct", Value)
            End Set
        End Property
        Public Overridable Property ParentMemberProductCode() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMemberProductCode
            Get
                Return Getter("ParentMemberProductCode")
            End Get
            Set(ByVal Value As String)
                Setter("ParentMemberProductCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The audit fields from here to ConcurrencyId implement ISystemFields and have no setter,
        ''' so callers can read them through this class but never assign them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.Core.ISystemFields.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property
        ''' <summary>
        ''' Date is a value type, so if Getter yields Nothing, VB converts it to Date.MinValue
        ''' rather than returning Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.Core.ISystemFields.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.Core.ISystemFields.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.Core.ISystemFields.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property
        ''' <summary>
        ''' Long read-only value from the ConcurrencyId key; this class never writes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.Core.ISystemFields.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property
        ''' <summary>
        ''' The two flags here and LimitEmployeeMembersFlag further down are independent Boolean
        ''' fields; no code in this class ties them together.
        ''' </summary>
        Public Overridable Property LimitAssociateMembersFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructureDefault.LimitAssociateMembersFlag
            Get
                Return Getter("LimitAssociateMembersFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("LimitAssociateMembersFlag", Value)
            End Set
        End Property
        Public Overridable Property IncludeSubsidiariesFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructureDefault.IncludeSubsidiariesFlag
            Get
                Return Getter("IncludeSubsidiariesFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("IncludeSubsidiariesFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' Settable Date; the same rule as AddedOn applies: a Nothing from Getter becomes
        ''' Date.MinValue, so callers cannot tell an unset date from that value.
        ''' </summary>
        Public Overridable Property AdvertisingPurchaseSinceDate() As Date Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingPurchaseSinceDate
            Get
                Return Getter("AdvertisingPurchaseSinceDate")
            End Get
            Set(ByVal Value As Date)
                Setter("AdvertisingPurchaseSinceDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Decimal keeps amounts in base-ten digits, so values such as 0.1 keep their exact decimal
        ''' form; a Nothing from Getter becomes 0D.
        ''' </summary>
        Public Overridable Property AdvertisingValue() As Decimal Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingValue
            Get
                Return Getter("AdvertisingValue")
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdvertisingValue", Value)
            End Set
        End Property
        ''' <summary>
        ''' Product reference kept as two String keys, parent product and product code, with no
        ''' lookup object for the advertising product here.
        ''' </summary>
        Public Overridable Property AdvertisingParentProduct() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingParentProduct
            Get
                Return Getter("AdvertisingParentProduct")
            End Get
            Set(ByVal Value As String)
                Setter("AdvertisingParentProduct", Value)
            End Set
        End Property
        Public Overridable Property AdvertisingProductCode() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingProductCode
            Get
                Return Getter("AdvertisingProductCode")
            End Get
            Set(ByVal Value As String)
                Setter("AdvertisingProductCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The YTD, FYTD and cumulative amounts are three separate Decimal keys; no code here
        ''' derives one from another or keeps them consistent.
        ''' </summary>
        Public Overridable Property AdvertisingYtdAmount() As Decimal Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingYtdAmount
            Get
                Return Getter("AdvertisingYtdAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdvertisingYtdAmount", Value)
            End Set
        End Property
        Public Overridable Property AdvertisingFytdAmount() As Decimal Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingFytdAmount
            Get
                Return Getter("AdvertisingFytdAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdvertisingFytdAmount", Value)
            End Set
        End Property
        Public Overridable Property AdvertisingCumAmount() As Decimal Implements CALNENIX.API.ProductInfo.IRateStructureDefault.AdvertisingCumAmount
            Get
                Return Getter("AdvertisingCumAmount")
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdvertisingCumAmount", Value)
            End Set
        End Property
        ''' <summary>
        ''' Opens the exhibition group; its dates, counts and product keys are set one by one with
        ''' no shared validation here.
        ''' </summary>
        Public Overridable Property ExhibitionSinceDate() As Date Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionSinceDate
            Get
                Return Getter("ExhibitionSinceDate")
            End Get
            Set(ByVal Value As Date)
                Setter("ExhibitionSinceDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Long value; this class applies no range or ordering rule to it.
        ''' </summary>
        Public Overridable Property ExhibitionPriorityValue() As Long Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionPriorityValue
            Get
                Return Getter("ExhibitionPriorityValue")
            End Get
            Set(ByVal Value As Long)
                Setter("ExhibitionPriorityValue", Value)
            End Set
        End Property
        Public Overridable Property ExhibitionParentProduct() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionParentProduct
            Get
                Return Getter("ExhibitionParentProduct")
            End Get
            Set(ByVal Value As String)
                Setter("ExhibitionParentProduct", Value)
            End Set
        End Property
        ''' <summary>
        ''' Stored as text; the matching object is read through the read-only ExhibitionProductInfo
        ''' property further down, under its own key.
        ''' </summary>
        Public Overridable Property ExhibitionProductCode() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionProductCode
            Get
                Return Getter("ExhibitionProductCode")
            End Get
            Set(ByVal Value As String)
                Setter("ExhibitionProductCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Total and consecutive show counts are independent Long keys; nothing here requires
        ''' consecutive to be at most total.
        ''' </summary>
        Public Overridable Property ExhibitionTotalShows() As Long Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionTotalShows
            Get
                Return Getter("ExhibitionTotalShows")
            End Get
            Set(ByVal Value As Long)
                Setter("ExhibitionTotalShows", Value)
            End Set
        End Property
        Public Overridable Property ExhibitionConsecutiveShows() As Long Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionConsecutiveShows
            Get
                Return Getter("ExhibitionConsecutiveShows")
            End Get
            Set(ByVal Value As Long)
                Setter("ExhibitionConsecutiveShows", Value)
            End Set
        End Property
        ''' <summary>
        ''' Fund raising recognition fields start here: a date, three ICode lookups with String
        ''' twins, a level code and structure and customer type strings.
        ''' </summary>
        Public Overridable Property FundRaisingRecognitionSinceDate() As Date Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingRecognitionSinceDate
            Get
                Return Getter("FundRaisingRecognitionSinceDate")
            End Get
            Set(ByVal Value As Date)
                Setter("FundRaisingRecognitionSinceDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Campaign, appeal and fund are three ICode fields, each with its own key and its own
        ''' String twin.
        ''' </summary>
        Public Overridable Property FundRaisingCampaign() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingCampaign
            Get
                Return Getter("FundRaisingCampaign")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("FundRaisingCampaign", Value)
            End Set
        End Property
        Public Property FundRaisingCampaignString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingCampaignString
            Get
                Return Getter("FundRaisingCampaign", true)
            End Get
            Set(ByVal Value As String)
                ' Resolved through the current FundRaisingCampaign's List, so the text must be an
                ' entry of that list, not the appeal or fund lists.
                Me.FundRaisingCampaign = Me.FundRaisingCampaign.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property FundRaisingAppeal() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingAppeal
            Get
                Return Getter("FundRaisingAppeal")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("FundRaisingAppeal", Value)
            End Set
        End Property
        Public Property FundRaisingAppealString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingAppealString
            Get
                Return Getter("FundRaisingAppeal", true)
            End Get
            Set(ByVal Value As String)
                Me.FundRaisingAppeal = Me.FundRaisingAppeal.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property FundRaisingFund() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingFund
            Get
                Return Getter("FundRaisingFund")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("FundRaisingFund", Value)
            End Set
        End Property
        Public Property FundRaisingFundString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingFundString
            Get
                Return Getter("FundRaisingFund", true)
            End Get
            Set(ByVal Value As String)
                ' Same pattern again: List lookup on the held FundRaisingFund, ToCodeObject, then
                ' assignment through the typed property.
                Me.FundRaisingFund = Me.FundRaisingFund.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' ICode here, while the top-level OrganizationUnitId is a String under a different key.
        ''' </summary>
        Public Overridable Property MemberOrganizationUnitId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MemberOrganizationUnitId
            Get
                Return Getter("MemberOrganizationUnitId")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("MemberOrganizationUnitId", Value)
            End Set
        End Property
        Public Property MemberOrganizationUnitIdString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MemberOrganizationUnitIdString
            Get
                Return Getter("MemberOrganizationUnitId", true)
            End Get
            Set(ByVal Value As String)
                ' Text resolved against the held MemberOrganizationUnitId's List and written back
                ' through the typed property.
                Me.MemberOrganizationUnitId = Me.MemberOrganizationUnitId.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ParentMemberOrganizationUnitId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMemberOrganizationUnitId
            Get
                Return Getter("ParentMemberOrganizationUnitId")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ParentMemberOrganizationUnitId", Value)
            End Set
        End Property
        Public Property ParentMemberOrganizationUnitIdString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMemberOrganizationUnitIdString
            Get
                Return Getter("ParentMemberOrganizationUnitId", true)
            End Get
            Set(ByVal Value As String)
                ' Uses the List of ParentMemberOrganizationUnitId, kept apart from
                ' MemberOrganizationUnitId just above.
                Me.ParentMemberOrganizationUnitId = Me.ParentMemberOrganizationUnitId.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' ICode lookup stored under its own key, apart from FundRaisingRecognitionStructure below.
        ''' </summary>
        Public Overridable Property FundRaisingRecognitionLevel() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingRecognitionLevel
            Get
                Return Getter("FundRaisingRecognitionLevel")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("FundRaisingRecognitionLevel", Value)
            End Set
        End Property
        Public Property FundRaisingRecognitionLevelString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingRecognitionLevelString
            Get
                Return Getter("FundRaisingRecognitionLevel", true)
            End Get
            Set(ByVal Value As String)
                Me.FundRaisingRecognitionLevel = Me.FundRaisingRecognitionLevel.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' The ...Info properties are read-only and return related objects by key; none of their
        ''' keys appear in PropertyDescriptors' list below.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IRateStructureDefault.CustomerInfo
            Get
                Return Getter("CustomerInfo")
            End Get
        End Property
        ''' <summary>
        ''' Same shape as CustomerInfo but under the ParentCustomerInfo key, matching the parent
        ''' customer fields above.
        ''' </summary>
        Public Overridable ReadOnly Property ParentCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentCustomerInfo
            Get
                Return Getter("ParentCustomerInfo")
            End Get
        End Property
        ''' <summary>
        ''' Typed as IMembershipGroup from MembershipInfo, where the MemberParentProduct property
        ''' above is a String.
        ''' </summary>
        Public Overridable ReadOnly Property MemberParentProductInfo() As CALNENIX.API.MembershipInfo.IMembershipGroup Implements CALNENIX.API.ProductInfo.IRateStructureDefault.MemberParentProductInfo
            Get
                Return Getter("MemberParentProductInfo")
            End Get
        End Property
        Public Overridable ReadOnly Property ParentMemberParentProductInfo() As CALNENIX.API.MembershipInfo.IMembershipGroup Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentMemberParentProductInfo
            Get
                Return Getter("ParentMemberParentProductInfo")
            End Get
        End Property
        ''' <summary>
        ''' Returns an IProduct, unlike the exhibition text keys above; it can only be read, never
        ''' assigned, through this class.
        ''' </summary>
        Public Overridable ReadOnly Property ExhibitionProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ExhibitionProductInfo
            Get
                Return Getter("ExhibitionProductInfo")
            End Get
        End Property
        ''' <summary>
        ''' Boolean flag, independent of LimitAssociateMembersFlag above.
        ''' </summary>
        Public Overridable Property LimitEmployeeMembersFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructureDefault.LimitEmployeeMembersFlag
            Get
                Return Getter("LimitEmployeeMembersFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("LimitEmployeeMembersFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' Purchasing group and its Parent counterpart are plain String keys with no lookup object.
        ''' </summary>
        Public Overridable Property PurchasingGroup() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.PurchasingGroup
            Get
                Return Getter("PurchasingGroup")
            End Get
            Set(ByVal Value As String)
                Setter("PurchasingGroup", Value)
            End Set
        End Property
        Public Overridable Property ParentPurchasingGroup() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.ParentPurchasingGroup
            Get
                Return Getter("ParentPurchasingGroup")
            End Get
            Set(ByVal Value As String)
                Setter("ParentPurchasingGroup", Value)
            End Set
        End Property
        ''' <summary>
        ''' String key; the object behind it is read through FundRaisingRecognitionStructureInfo
        ''' below.
        ''' </summary>
        Public Overridable Property FundRaisingRecognitionStructure() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingRecognitionStructure
            Get
                Return Getter("FundRaisingRecognitionStructure")
            End Get
            Set(ByVal Value As String)
                Setter("FundRaisingRecognitionStructure", Value)
            End Set
        End Property
        ''' <summary>
        ''' Kept as a String rather than ICode, so it has no String twin or List lookup.
        ''' </summary>
        Public Overridable Property FundRaisingCustomerTypeCode() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingCustomerTypeCode
            Get
                Return Getter("FundRaisingCustomerTypeCode")
            End Get
            Set(ByVal Value As String)
                Setter("FundRaisingCustomerTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Read-only navigation typed IFundRaisingRecognitionStructure, under its own key.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingRecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure Implements CALNENIX.API.ProductInfo.IRateStructureDefault.FundRaisingRecognitionStructureInfo
            Get
                Return Getter("FundRaisingRecognitionStructureInfo")
            End Get
        End Property
        ''' <summary>
        ''' ICode with a String twin like the other code fields.
        ''' </summary>
        Public Overridable Property WorldBankRegionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IRateStructureDefault.WorldBankRegionCode
            Get
                Return Getter("WorldBankRegionCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("WorldBankRegionCode", Value)
            End Set
        End Property
        Public Property WorldBankRegionCodeString() As String Implements CALNENIX.API.ProductInfo.IRateStructureDefault.WorldBankRegionCodeString
            Get
                Return Getter("WorldBankRegionCode", true)
            End Get
            Set(ByVal Value As String)
                ' Last String setter; like the others, it resolves text through the List of the
                ' code value held now before assigning.
                Me.WorldBankRegionCode = Me.WorldBankRegionCode.List(value).ToCodeObject
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Shared, so callers get the descriptors without an instance. It takes the type
        ''' GetAPITypeForInterface returns for IRateStructureDefault, asks App.TypeCache for its
        ''' properties with a Bindable(True) attribute argument, and orders them by the props array.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Sets the descriptor order: record id, organization, code and customer fields, then
            ' parent fields, audit fields, advertising, exhibition and fund raising fields. No
            ' ...String twin or ...Info property appears in it.
            Dim props As String() = New String() {"RateStructureDefaultId", "OrganizationId", "OrganizationUnitId", "RateStructure", "Description", "ActiveFlag", "BillShipCode", "CustomerClassCode", "CustomerStatusCode", "MasterCustomerId", "SubCustomerId", "MemberParentProduct", "MemberProductCode", "ParentCustomerClassCode", "ParentCustomerStatusCode", "ParentMasterCustomerId", "ParentSubCustomerId", "ParentMemberParentProduct", "ParentMemberProductCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "LimitAssociateMembersFlag", "IncludeSubsidiariesFlag", "AdvertisingPurchaseSinceDate", "AdvertisingValue", "AdvertisingParentProduct", "AdvertisingProductCode", "AdvertisingYtdAmount", "AdvertisingFytdAmount", "AdvertisingCumAmount", "ExhibitionSinceDate", "ExhibitionPriorityValue", "ExhibitionParentProduct", "ExhibitionProductCode", "ExhibitionTotalShows", "ExhibitionConsecutiveShows", "FundRaisingRecognitionSinceDate", "FundRaisingCampaign", "FundRaisingAppeal", "FundRaisingFund", "MemberOrganizationUnitId", "ParentMemberOrganizationUnitId", "FundRaisingRecognitionLevel", "LimitEmployeeMembersFlag", "PurchasingGroup", "ParentPurchasingGroup", "FundRaisingRecognitionStructure", "FundRaisingCustomerTypeCode", "WorldBankRegionCode"}
            ' VB array bounds are upper limits, so New Attribute(0) {} has length 1, one slot for
            ' the Bindable attribute.
            Dim attrs As Attribute() = New Attribute(0) {}
            ' BindableAttribute(True) is the only attribute passed in the array to GetProperties.
            attrs(0) = New System.ComponentModel.BindableAttribute(True)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
            ' descriptors in the order props gives them.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IRateStructureDefault)), attrs).Sort(props)
        End Function


    End Class

End Namespace
