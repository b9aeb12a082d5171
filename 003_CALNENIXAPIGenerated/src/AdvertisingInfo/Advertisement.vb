' Presents one advertisement record as a business object: each data property reads and writes
' through the inherited Getter and Setter, keyed by a field-name string. Each code-valued field
' has a typed ICode property and a String companion. The companion reads the same field with an
' extra True argument. It writes by looking the string up through the current code object's List
' and assigning the result back through the typed property. Two flags live in Friend fields
' outside that named-field store. PropertyDescriptors gives data-binding code a fixed property
' order, and four file and text operations throw until a derived type overrides them.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AdvertisingInfo

Namespace AdvertisingInfo

	''' <summary>
	''' The Description attribute gives component-model tooling the display name for this type, and
	''' Serializable together with the SerializationInfo constructor lets instances pass through
	''' .NET serialization.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("Advertisement")> _
	Public Class Advertisement : Inherits BusinessObject : Implements IAdvertisement

#Region " Code Not Generated -  Can not be overwritten"
		''' <summary>
		''' Backs IsAdvertisementFileDeleteRequired. It is a plain field rather than a Getter/Setter
		''' entry, so it lives outside the named-field data, and being Friend it can be set directly
		''' by any code in this assembly.
		''' </summary>
		Friend _IsAdvertisementFileDeleteRequired As Boolean
		''' <summary>
		''' Backs HasAgency. The public property has no setter, so only code in this assembly can
		''' change it, and it stays False until such code does.
		''' </summary>
		Friend _HasAgency As Boolean
#End Region
#Region " Constructors "

		Public Sub New()
			MyBase.new()
		End Sub

		''' <summary>
		''' Ties the object to its owning collection without a data row, passing Nothing for the row
		''' so the base constructor handles the unbacked case.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.new(Container, Nothing)
		End Sub

		''' <summary>
		''' Pairs the object with an existing row and the collection that holds it, both handed
		''' unchanged to BusinessObject.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.new(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with no container or row; all setup is left to
		''' the base constructor.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization entry point, which delegates entirely to BusinessObject. This class adds
		''' no handling of its own for the Friend fields here.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Container Type "

		''' <summary>
		''' Tells the base layer which collection class holds these objects. Changing it would pair
		''' advertisements with a different collection type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(Advertisements)
			End Get
		End Property

#End Region

#Region " Data "

		''' <summary>
		''' Every data property below follows this pattern: the getter casts whatever Getter returns
		''' for the field name, and the setter passes the value to Setter under the same name. The
		''' string must therefore match the field name the base layer uses. If Getter yields
		''' Nothing, CType turns it into 0 here, False for flags and DateTime.MinValue for dates.
		''' </summary>
		Public Overridable Property AdvertisementId() As Long Implements IAdvertisement.AdvertisementId
			Get
				Return CType(Getter("AdvertisementId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("AdvertisementId", Value)
			End Set
		End Property


		Public Overridable Property OrganizationId() As String Implements IAdvertisement.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property


		Public Overridable Property OrganizationUnitId() As String Implements IAdvertisement.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property


		Public Overridable Property CustomerAdKeyId() As String Implements IAdvertisement.CustomerAdKeyId
			Get
				Return CType(Getter("CustomerAdKeyId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("CustomerAdKeyId", Value)
			End Set
		End Property


		''' <summary>
		''' Code fields are held as ICode objects. The String companion that follows is the way to
		''' assign one from a plain code value.
		''' </summary>
		Public Overridable Property AdvertisementTypeCode() As ICode Implements IAdvertisement.AdvertisementTypeCode
			Get
				Return CType(Getter("AdvertisementTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("AdvertisementTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' Reads the same field as AdvertisementTypeCode but passes True as a second argument to
		''' Getter, then casts the result to String instead of ICode.
		''' </summary>
		Public Property AdvertisementTypeCodeString() As String Implements IAdvertisement.AdvertisementTypeCodeString
			Get
				Return CType(Getter("AdvertisementTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' List is taken from the current AdvertisementTypeCode instance, so that property
				' must already hold a code object. On Nothing this line raises
				' NullReferenceException before any lookup happens. The found entry is converted
				' with ToCodeObject and stored through the typed property, and from there through
				' Setter.
				AdvertisementTypeCode = AdvertisementTypeCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property ActiveFlag() As Boolean Implements IAdvertisement.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property


		Public Overridable Property HouseAdFlag() As Boolean Implements IAdvertisement.HouseAdFlag
			Get
				Return CType(Getter("HouseAdFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("HouseAdFlag", Value)
			End Set
		End Property


		Public Overridable Property PsaAdFlag() As Boolean Implements IAdvertisement.PsaAdFlag
			Get
				Return CType(Getter("PsaAdFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("PsaAdFlag", Value)
			End Set
		End Property


		''' <summary>
		''' The advertiser is identified by a master id string plus an integer sub id. The agency
		''' pair below has the same two-part shape, and both parts must be set to name one customer.
		''' </summary>
		Public Overridable Property AdvertiserMasterCustomerId() As String Implements IAdvertisement.AdvertiserMasterCustomerId
			Get
				Return CType(Getter("AdvertiserMasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdvertiserMasterCustomerId", Value)
			End Set
		End Property


		Public Overridable Property AdvertiserSubCustomerId() As Integer Implements IAdvertisement.AdvertiserSubCustomerId
			Get
				Return CType(Getter("AdvertiserSubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("AdvertiserSubCustomerId", Value)
			End Set
		End Property


		Public Overridable Property AgencyMasterCustomerId() As String Implements IAdvertisement.AgencyMasterCustomerId
			Get
				Return CType(Getter("AgencyMasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AgencyMasterCustomerId", Value)
			End Set
		End Property


		Public Overridable Property AgencySubCustomerId() As Integer Implements IAdvertisement.AgencySubCustomerId
			Get
				Return CType(Getter("AgencySubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("AgencySubCustomerId", Value)
			End Set
		End Property


		''' <summary>
		''' Dates are plain DateTime, not Nullable, so this layer has no Nothing state for them. An
		''' unset value shows up only as whatever Getter returns after CType.
		''' </summary>
		Public Overridable Property ReceivedDate() As DateTime Implements IAdvertisement.ReceivedDate
			Get
				Return CType(Getter("ReceivedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("ReceivedDate", Value)
			End Set
		End Property


		Public Overridable Property FirstUsedDate() As DateTime Implements IAdvertisement.FirstUsedDate
			Get
				Return CType(Getter("FirstUsedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("FirstUsedDate", Value)
			End Set
		End Property


		Public Overridable Property LastUsedDate() As DateTime Implements IAdvertisement.LastUsedDate
			Get
				Return CType(Getter("LastUsedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("LastUsedDate", Value)
			End Set
		End Property


		Public Overridable Property DoNotDisposeRequestDate() As DateTime Implements IAdvertisement.DoNotDisposeRequestDate
			Get
				Return CType(Getter("DoNotDisposeRequestDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("DoNotDisposeRequestDate", Value)
			End Set
		End Property


		Public Overridable Property MaterialDisposalDate() As DateTime Implements IAdvertisement.MaterialDisposalDate
			Get
				Return CType(Getter("MaterialDisposalDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("MaterialDisposalDate", Value)
			End Set
		End Property


		''' <summary>
		''' Same typed-code pattern as AdvertisementTypeCode. Assigning Nothing here makes
		''' AdCategoryCodeString's setter fail on its next use.
		''' </summary>
		Public Overridable Property AdCategoryCode() As ICode Implements IAdvertisement.AdCategoryCode
			Get
				Return CType(Getter("AdCategoryCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("AdCategoryCode", Value)
			End Set
		End Property

		''' <summary>
		''' Reads AdCategoryCode with the True argument. Writes look Value up in
		''' AdCategoryCode.List, so AdCategoryCode must be non-Nothing at that moment.
		''' </summary>
		Public Property AdCategoryCodeString() As String Implements IAdvertisement.AdCategoryCodeString
			Get
				Return CType(Getter("AdCategoryCode", True), String)
			End Get
			Set(ByVal Value As String)
				AdCategoryCode = AdCategoryCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property AdSearchKeyword() As String Implements IAdvertisement.AdSearchKeyword
			Get
				Return CType(Getter("AdSearchKeyword"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdSearchKeyword", Value)
			End Set
		End Property


		Public Overridable Property AdSubject() As String Implements IAdvertisement.AdSubject
			Get
				Return CType(Getter("AdSubject"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdSubject", Value)
			End Set
		End Property


		Public Overridable Property AdCaption() As String Implements IAdvertisement.AdCaption
			Get
				Return CType(Getter("AdCaption"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdCaption", Value)
			End Set
		End Property


		Public Overridable Property AdTagLine() As String Implements IAdvertisement.AdTagLine
			Get
				Return CType(Getter("AdTagLine"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdTagLine", Value)
			End Set
		End Property


		Public Overridable Property MaterialTypeCode() As ICode Implements IAdvertisement.MaterialTypeCode
			Get
				Return CType(Getter("MaterialTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("MaterialTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' Same String-companion rule: setting it requires MaterialTypeCode to already hold a code
		''' object, because List is read from that instance.
		''' </summary>
		Public Property MaterialTypeCodeString() As String Implements IAdvertisement.MaterialTypeCodeString
			Get
				Return CType(Getter("MaterialTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				MaterialTypeCode = MaterialTypeCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property PcMacCode() As ICode Implements IAdvertisement.PcMacCode
			Get
				Return CType(Getter("PcMacCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("PcMacCode", Value)
			End Set
		End Property

		''' <summary>
		''' Reads PcMacCode with the True argument. The setter resolves Value through PcMacCode.List
		''' before assigning back through the typed property.
		''' </summary>
		Public Property PcMacCodeString() As String Implements IAdvertisement.PcMacCodeString
			Get
				Return CType(Getter("PcMacCode", True), String)
			End Get
			Set(ByVal Value As String)
				PcMacCode = PcMacCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property CameraReadyFlag() As Boolean Implements IAdvertisement.CameraReadyFlag
			Get
				Return CType(Getter("CameraReadyFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("CameraReadyFlag", Value)
			End Set
		End Property


		Public Overridable Property ApplicationTypeCode() As ICode Implements IAdvertisement.ApplicationTypeCode
			Get
				Return CType(Getter("ApplicationTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ApplicationTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' ApplicationTypeCode must be non-Nothing before this setter runs, since the lookup list
		''' comes from the current value.
		''' </summary>
		Public Property ApplicationTypeCodeString() As String Implements IAdvertisement.ApplicationTypeCodeString
			Get
				Return CType(Getter("ApplicationTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				ApplicationTypeCode = ApplicationTypeCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property FileTypeCode() As ICode Implements IAdvertisement.FileTypeCode
			Get
				Return CType(Getter("FileTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("FileTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' The lookup goes through FileTypeCode.List on the current instance, so a Nothing
		''' FileTypeCode makes this setter throw.
		''' </summary>
		Public Property FileTypeCodeString() As String Implements IAdvertisement.FileTypeCodeString
			Get
				Return CType(Getter("FileTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				FileTypeCode = FileTypeCode.List(Value).ToCodeObject
			End Set
		End Property


		''' <summary>
		''' FileSize and ImageSize are strings, so this class enforces no numeric range or unit.
		''' Whatever text Setter accepts is stored as given.
		''' </summary>
		Public Overridable Property FileSize() As String Implements IAdvertisement.FileSize
			Get
				Return CType(Getter("FileSize"), String)
			End Get
			Set(ByVal Value As String)
				Setter("FileSize", Value)
			End Set
		End Property


		Public Overridable Property ImageSize() As String Implements IAdvertisement.ImageSize
			Get
				Return CType(Getter("ImageSize"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ImageSize", Value)
			End Set
		End Property


		Public Overridable Property DimensionsDescription() As String Implements IAdvertisement.DimensionsDescription
			Get
				Return CType(Getter("DimensionsDescription"), String)
			End Get
			Set(ByVal Value As String)
				Setter("DimensionsDescription", Value)
			End Set
		End Property


		Public Overridable Property Fonts() As String Implements IAdvertisement.Fonts
			Get
				Return CType(Getter("Fonts"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Fonts", Value)
			End Set
		End Property


		Public Overridable Property BleedInstructions() As String Implements IAdvertisement.BleedInstructions
			Get
				Return CType(Getter("BleedInstructions"), String)
			End Get
			Set(ByVal Value As String)
				Setter("BleedInstructions", Value)
			End Set
		End Property


		Public Overridable Property AdvertisingUrl() As String Implements IAdvertisement.AdvertisingUrl
			Get
				Return CType(Getter("AdvertisingUrl"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdvertisingUrl", Value)
			End Set
		End Property


		Public Overridable Property UnitCode() As ICode Implements IAdvertisement.UnitCode
			Get
				Return CType(Getter("UnitCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("UnitCode", Value)
			End Set
		End Property

		''' <summary>
		''' UnitCode must hold a code object before this setter is used. The resolved code replaces
		''' it through the typed property.
		''' </summary>
		Public Property UnitCodeString() As String Implements IAdvertisement.UnitCodeString
			Get
				Return CType(Getter("UnitCode", True), String)
			End Get
			Set(ByVal Value As String)
				UnitCode = UnitCode.List(Value).ToCodeObject
			End Set
		End Property


		''' <summary>
		''' UnitQuantity is a Long, paired with UnitCode. This class applies no range check, so
		''' negative or zero values pass straight to Setter.
		''' </summary>
		Public Overridable Property UnitQuantity() As Long Implements IAdvertisement.UnitQuantity
			Get
				Return CType(Getter("UnitQuantity"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("UnitQuantity", Value)
			End Set
		End Property


		Public Overridable Property RequiresBlindBoxFlag() As Boolean Implements IAdvertisement.RequiresBlindBoxFlag
			Get
				Return CType(Getter("RequiresBlindBoxFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("RequiresBlindBoxFlag", Value)
			End Set
		End Property


		Public Overridable Property RequiresVoiceMailFlag() As Boolean Implements IAdvertisement.RequiresVoiceMailFlag
			Get
				Return CType(Getter("RequiresVoiceMailFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("RequiresVoiceMailFlag", Value)
			End Set
		End Property


		Public Overridable Property WebRichMediaDescription() As String Implements IAdvertisement.WebRichMediaDescription
			Get
				Return CType(Getter("WebRichMediaDescription"), String)
			End Get
			Set(ByVal Value As String)
				Setter("WebRichMediaDescription", Value)
			End Set
		End Property


		''' <summary>
		''' WebAnimationCycles is stored as text, not a number, so any count format is kept exactly
		''' as supplied.
		''' </summary>
		Public Overridable Property WebAnimationCycles() As String Implements IAdvertisement.WebAnimationCycles
			Get
				Return CType(Getter("WebAnimationCycles"), String)
			End Get
			Set(ByVal Value As String)
				Setter("WebAnimationCycles", Value)
			End Set
		End Property


		''' <summary>
		''' The audit fields from here through ConcurrencyId have getters only. Callers cannot
		''' change them through this class, and their values come solely from what Getter finds.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisement.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property AddedOn() As DateTime Implements IAdvertisement.AddedOn
			Get
				Return CType(Getter("AddedOn"), DateTime)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisement.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IAdvertisement.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), DateTime)
			End Get
		End Property


		''' <summary>
		''' Exposed as a read-only Long. Nothing in this class writes it.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisement.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property


		Public Overridable Property AdCampaign() As String Implements IAdvertisement.AdCampaign
			Get
				Return CType(Getter("AdCampaign"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AdCampaign", Value)
			End Set
		End Property


		Public Overridable Property MediaSectionCode() As ICode Implements IAdvertisement.MediaSectionCode
			Get
				Return CType(Getter("MediaSectionCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("MediaSectionCode", Value)
			End Set
		End Property

		''' <summary>
		''' MediaSectionCode must already be set before assigning through this String form, because
		''' its List supplies the lookup.
		''' </summary>
		Public Property MediaSectionCodeString() As String Implements IAdvertisement.MediaSectionCodeString
			Get
				Return CType(Getter("MediaSectionCode", True), String)
			End Get
			Set(ByVal Value As String)
				MediaSectionCode = MediaSectionCode.List(Value).ToCodeObject
			End Set
		End Property


		''' <summary>
		''' Related objects and collections are also fetched through Getter under their own names
		''' and cast to interface types. Having no setter, the reference itself cannot be replaced
		''' from outside.
		''' </summary>
		Public Overridable ReadOnly Property Contacts() As IAdvertisementContacts Implements IAdvertisement.Contacts
			Get
				Return CType(Getter("Contacts"), IAdvertisementContacts)
			End Get
		End Property


		Public Overridable ReadOnly Property Files() As IAdvertisementFiles Implements IAdvertisement.Files
			Get
				Return CType(Getter("Files"), IAdvertisementFiles)
			End Get
		End Property


		Public Overridable ReadOnly Property AdvertisementText() As IAdvertisementText Implements IAdvertisement.AdvertisementText
			Get
				Return CType(Getter("AdvertisementText"), IAdvertisementText)
			End Get
		End Property


		''' <summary>
		''' Links the advertisement to order-side detail records from the OrderInfo namespace,
		''' returned as IOrderAdvertisingDetails.
		''' </summary>
		Public Overridable ReadOnly Property OrderAdvertisingDetails() As IOrderAdvertisingDetails Implements IAdvertisement.OrderAdvertisingDetails
			Get
				Return CType(Getter("OrderAdvertisingDetails"), IOrderAdvertisingDetails)
			End Get
		End Property


		Public Overridable Property ArtReceivedDate() As DateTime Implements IAdvertisement.ArtReceivedDate
			Get
				Return CType(Getter("ArtReceivedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("ArtReceivedDate", Value)
			End Set
		End Property


		Public Overridable Property CopyReceivedDate() As DateTime Implements IAdvertisement.CopyReceivedDate
			Get
				Return CType(Getter("CopyReceivedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("CopyReceivedDate", Value)
			End Set
		End Property


		Public Overridable Property CameraReadyReceivedDate() As DateTime Implements IAdvertisement.CameraReadyReceivedDate
			Get
				Return CType(Getter("CameraReadyReceivedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("CameraReadyReceivedDate", Value)
			End Set
		End Property


		Public Overridable Property DigitalFileReceivedDate() As DateTime Implements IAdvertisement.DigitalFileReceivedDate
			Get
				Return CType(Getter("DigitalFileReceivedDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("DigitalFileReceivedDate", Value)
			End Set
		End Property


		Public Overridable Property Description() As String Implements IAdvertisement.Description
			Get
				Return CType(Getter("Description"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property


		Public Overridable Property ColorKeyCode() As ICode Implements IAdvertisement.ColorKeyCode
			Get
				Return CType(Getter("ColorKeyCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ColorKeyCode", Value)
			End Set
		End Property

		''' <summary>
		''' ColorKeyCode must be non-Nothing when this setter runs, since List is read from it.
		''' </summary>
		Public Property ColorKeyCodeString() As String Implements IAdvertisement.ColorKeyCodeString
			Get
				Return CType(Getter("ColorKeyCode", True), String)
			End Get
			Set(ByVal Value As String)
				ColorKeyCode = ColorKeyCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property PageOrientationCode() As ICode Implements IAdvertisement.PageOrientationCode
			Get
				Return CType(Getter("PageOrientationCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("PageOrientationCode", Value)
			End Set
		End Property

		''' <summary>
		''' Same lookup-through-current-instance rule as the other String companions, here for
		''' PageOrientationCode.
		''' </summary>
		Public Property PageOrientationCodeString() As String Implements IAdvertisement.PageOrientationCodeString
			Get
				Return CType(Getter("PageOrientationCode", True), String)
			End Get
			Set(ByVal Value As String)
				PageOrientationCode = PageOrientationCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property ColorKeyComments() As String Implements IAdvertisement.ColorKeyComments
			Get
				Return CType(Getter("ColorKeyComments"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ColorKeyComments", Value)
			End Set
		End Property


		''' <summary>
		''' Comes from a field named AdvertisingCustomerInfo, which is separate from the
		''' AdvertiserInfo field further down, even though both describe the advertiser side.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingCustomerInfo() As IAdvertisingCustomer Implements IAdvertisement.AdvertisingCustomerInfo
			Get
				Return CType(Getter("AdvertisingCustomerInfo"), IAdvertisingCustomer)
			End Get
		End Property


		Public Overridable ReadOnly Property AdvertisingAgencyCustomerInfo() As IAdvertisingAgencyCustomer Implements IAdvertisement.AdvertisingAgencyCustomerInfo
			Get
				Return CType(Getter("AdvertisingAgencyCustomerInfo"), IAdvertisingAgencyCustomer)
			End Get
		End Property


#End Region
#Region " Code Not Generated - Can Not be Overwritten "

		''' <summary>
		''' Reads and writes the Friend field directly, bypassing Setter. The flag is therefore not
		''' one of the named fields that PropertyDescriptors orders.
		''' </summary>
		Public Overridable Property IsAdvertisementFileDeleteRequired As Boolean Implements IAdvertisement.IsAdvertisementFileDeleteRequired
			Get
				Return _IsAdvertisementFileDeleteRequired
			End Get
			Set(ByVal value As Boolean)
				_IsAdvertisementFileDeleteRequired = value
			End Set
		End Property

		''' <summary>
		''' Reflects only the Friend field. It does not look at AgencyMasterCustomerId or
		''' AgencySubCustomerId, so the two can disagree until assembly code updates _HasAgency.
		''' </summary>
		Public Overridable ReadOnly Property HasAgency As Boolean Implements IAdvertisement.HasAgency
			Get
				Return _HasAgency
			End Get
		End Property

		''' <summary>
		''' Returns a general ICustomer, unlike AdvertisingCustomerInfo, and is read from its own
		''' field name.
		''' </summary>
		Public Overridable ReadOnly Property AdvertiserInfo As ICustomer Implements IAdvertisement.AdvertiserInfo
			Get
				Return CType(Getter("AdvertiserInfo"), ICustomer)
			End Get
		End Property

		Public Overridable ReadOnly Property AgencyInfo As ICustomer Implements IAdvertisement.AgencyInfo
			Get
				Return CType(Getter("AgencyInfo"), ICustomer)
			End Get
		End Property


		''' <summary>
		''' AdvText is the last entry (index 54) in the PropertyDescriptors name list, so it keeps
		''' that position among the named properties.
		''' </summary>
		Public Overridable Property AdvText() As String Implements IAdvertisement.AdvText
			Get
				Return CType(Getter("AdvText"), String)
			End Get
			Set(value As String)
				Setter("AdvText", value)
			End Set
		End Property
		''' <summary>
		''' Deletes the specified advertisement file and its associated relationhip
		''' entry.
		''' </summary>
		''' <param name="FileTypeCode">File Type Code of the file to be deleted.</param>
		''' <param name="FileName">UI Supplied file name.</param>
		''' <returns>Indicates if an item is found and deleted or not.</returns>
		Public Overridable Function DeleteAdvertisementFile(ByVal FileTypeCode As String, ByVal FileName As String) As Boolean
			' Always throws here. Being Overridable, a derived type must supply the deletion
			' before the Boolean result described above means anything. It has no Implements
			' clause, so it cannot be reached through IAdvertisement.
			Throw New System.NotImplementedException(" DeleteAdvertisementFile is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Implements the interface member but always throws, so any call through IAdvertisement on
		''' this exact type raises NotImplementedException.
		''' </summary>
		Public Overridable Function DeleteServerSideAdvertisemetFile() As Boolean Implements IAdvertisement.DeleteServerSideAdvertisemetFile
			Throw New System.NotImplementedException(" DeleteServerSideAdvertisemetFile is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Always throws until overridden. It is not tied to IAdvertisement, so only callers
		''' holding this class or a subclass see it.
		''' </summary>
		Public Overridable Sub CreateAdvertisementText()
			Throw New System.NotImplementedException(" CreateAdvertisementText is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub
		''' <summary>
		''' Always throws until overridden, like CreateAdvertisementText.
		''' </summary>
		Public Overridable Sub DeleteAdvertisementText()
			Throw New System.NotImplementedException(" DeleteAdvertisementText is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

#End Region

#Region " Property Meta Data "

		''' <summary>
		''' Shared Shadows hides any base PropertyDescriptors when called through this type name. It
		''' returns the bindable properties of the advertisement type in a fixed order.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' An upper bound of 54 gives 55 slots, one per name assigned below. Adding a property
			' to the order means raising this bound and assigning the new index, otherwise the
			' assignment fails with IndexOutOfRangeException.
			Dim _Names(54) As String
			Dim _Attributes(0) As Attribute
			Dim _Collection As System.ComponentModel.PropertyDescriptorCollection

			' Index order is output order. The String companions and the related-object properties
			' are absent from the list, so they do not receive a fixed position.
			_Names(0) = "AdvertisementId"
			_Names(1) = "OrganizationId"
			_Names(2) = "OrganizationUnitId"
			_Names(3) = "CustomerAdKeyId"
			_Names(4) = "AdvertisementTypeCode"
			_Names(5) = "ActiveFlag"
			_Names(6) = "HouseAdFlag"
			_Names(7) = "PsaAdFlag"
			_Names(8) = "AdvertiserMasterCustomerId"
			_Names(9) = "AdvertiserSubCustomerId"
			_Names(10) = "AgencyMasterCustomerId"
			_Names(11) = "AgencySubCustomerId"
			_Names(12) = "ReceivedDate"
			_Names(13) = "FirstUsedDate"
			_Names(14) = "LastUsedDate"
			_Names(15) = "DoNotDisposeRequestDate"
			_Names(16) = "MaterialDisposalDate"
			_Names(17) = "AdCategoryCode"
			_Names(18) = "AdSearchKeyword"
			_Names(19) = "AdSubject"
			_Names(20) = "AdCaption"
			_Names(21) = "AdTagLine"
			_Names(22) = "MaterialTypeCode"
			_Names(23) = "PcMacCode"
			_Names(24) = "CameraReadyFlag"
			_Names(25) = "ApplicationTypeCode"
			_Names(26) = "FileTypeCode"
			_Names(27) = "FileSize"
			_Names(28) = "ImageSize"
			_Names(29) = "DimensionsDescription"
			_Names(30) = "Fonts"
			_Names(31) = "BleedInstructions"
			_Names(32) = "AdvertisingUrl"
			_Names(33) = "UnitCode"
			_Names(34) = "UnitQuantity"
			_Names(35) = "RequiresBlindBoxFlag"
			_Names(36) = "RequiresVoiceMailFlag"
			_Names(37) = "WebRichMediaDescription"
			_Names(38) = "WebAnimationCycles"
			_Names(39) = "AddedBy"
			_Names(40) = "AddedOn"
			_Names(41) = "ChangedBy"
			_Names(42) = "ChangedOn"
			_Names(43) = "ConcurrencyId"
			_Names(44) = "AdCampaign"
			_Names(45) = "MediaSectionCode"
			_Names(46) = "ArtReceivedDate"
			_Names(47) = "CopyReceivedDate"
			_Names(48) = "CameraReadyReceivedDate"
			_Names(49) = "DigitalFileReceivedDate"
			_Names(50) = "Description"
			_Names(51) = "ColorKeyCode"
			_Names(52) = "PageOrientationCode"
			_Names(53) = "ColorKeyComments"
			_Names(54) = "AdvText"

			' Only properties carrying Bindable(True) pass the filter. A property without that
			' attribute is absent from the result even when its name is in the list.
			_Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' The interface type is first mapped through GetAPITypeForInterface. The type cache is
			' then asked for that type's properties, filtered by the attribute array.
			_Collection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IAdvertisement)), _Attributes)

			' Sort(names) returns a new collection. Matching descriptors come first in the order
			' of _Names, and any remaining ones follow in the collection's default order. For
			' example, a bindable AdvertisementTypeCodeString would appear after AdvText.
			Return _Collection.Sort(_Names)
		End Function

#End Region

	End Class

End Namespace
