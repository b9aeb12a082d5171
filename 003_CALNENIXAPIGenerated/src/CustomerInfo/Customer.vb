' Customer presents one customer record as typed properties that implement ICustomer. Many of them
' read through the inherited Getter, and the writable ones write through Setter, both keyed by the
' property's own name; CType turns the returned Object into 0, False, Date.MinValue or Nothing
' when Getter yields Nothing. Each ICode property has a String companion whose setter looks text
' up through the code object it holds now and writes the result back through the code property. A
' second group keeps its values in Friend fields that other code in the assembly fills, and every
' method implementing ICustomer here throws NotImplementedException. The Shared
' PropertyDescriptors function returns the Bindable properties of the type mapped to ICustomer,
' with the mapped names first in a fixed order.
Option Strict On
Imports CALNENIX.API.Core
Imports System.Reflection
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces
Imports System.Runtime.InteropServices


''' <exclude />

Namespace CustomerInfo
	''' <summary>
	''' Customer exposes each stored field as a typed property that reads through Getter and writes
	''' through Setter, using the property name as the string key. The same names appear in the
	''' ordering array in PropertyDescriptors, so renaming a property means changing the key and
	''' that array together. Members in the UNMAPPED FIELDS region mostly keep their values in
	''' Friend fields instead.
	''' </summary>
	<Serializable()> _
	<Description("Customer")> _
	Public Class Customer
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomer

		''' <summary>
		''' Required alongside the serialization constructor. The base receives no container, row or
		''' schema.
		''' </summary>
		Public Sub New()
			' In VB the field initializers of this class, such as the String.Empty defaults in the
			' unmapped region, run right after this call returns, so while the base constructor
			' runs those string fields still hold Nothing.
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing for the row, so the base starts the object with no DataRow. The
		''' (Container, Row) overload below supplies one.
		''' </summary>
		Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
			' Container is handed on unchanged and this class keeps no copy of it, so whatever the
			' object later does with its container happens in the base.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Use this overload when a DataRow already exists for the customer; the properties then
		''' read from that row through Getter.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			' A Row of Nothing here ends in the same base call as the one-argument constructor,
			' which passes Nothing for the row itself.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' The only constructor that takes a schema; none of the others passes one to the base.
		''' </summary>
		Public Sub New(Schema As CALNENIX.API.Core.ISchema)
			' Only the schema reaches the base; no container is attached by this overload, unlike
			' the two Container overloads above.
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Serialization constructor. The runtime finds this exact (SerializationInfo,
		''' StreamingContext) signature by reflection when it rebuilds the object, so it has no
		''' callers in code and its parameter list must stay as it is.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Both arguments go to the base unchanged. Field initializers still run for this
			' constructor, so any Friend field that the base does not restore starts from its
			' initializer, for example an empty string.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Names the collection type for Customer objects. The Container constructors accept any
		''' IBusinessObjectCollection, so this value and the container actually passed in are not
		''' checked against each other.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' GetType is resolved at compile time and yields one Type object per type, so
				' callers can compare the result with Is. A derived class can override this
				' property to name a different collection type.
				Return GetType(Customers)
			End Get
		End Property

		' All the tablename fields from your table 

		Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomer.MasterCustomerId
			Get
				' CType to String on Nothing gives Nothing, not an empty string. Callers must
				' allow for a Nothing MasterCustomerId.
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				' No trimming, length check or Nothing check happens before Setter, and
				' SubCustomerId is not touched, so the two halves of the identifier change one at
				' a time.
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Written separately from MasterCustomerId; the class does not check the pair together.
		''' </summary>
		Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.SubCustomerId
			Get
				' If Getter returns Nothing, CType to Integer yields 0 rather than throwing, so a
				' missing value and a real 0 look the same. A DBNull value would throw
				' InvalidCastException. A fractional number is rounded to even: 2.5 becomes 2 and
				' 3.5 becomes 4.
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Zero and negative numbers pass straight through. A 0 written here cannot be told
				' apart, once read back through the getter, from a key that was never set.
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' A plain string; OriginalOrganizationId further down is stored separately.
		''' </summary>
		Public Overridable Property OrganizationId As String Implements CALNENIX.API.CustomerInfo.ICustomer.OrganizationId
			Get
				' A stored number is turned into its text here, so an Integer 42 under this key
				' would read back as "42"; Nothing stays Nothing.
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				' Written on its own key; OrganizationUnitId is neither cleared nor checked when
				' this value changes.
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' Stored under its own key next to OrganizationId; this class enforces no parent and child
		''' rule between the two identifiers.
		''' </summary>
		Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.CustomerInfo.ICustomer.OrganizationUnitId
			Get
				' CType to String keeps Nothing as Nothing, so a caller testing for an empty value
				' has to check for both Nothing and "".
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				' No lookup against OrganizationId happens before the write.
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Fifth name in the PropertyDescriptors ordering array, so when the four names before it
		''' all have Bindable descriptors it sorts to the fifth slot; if one of them is missing it
		''' moves up one.
		''' </summary>
		Public Overridable Property RecordType As String Implements CALNENIX.API.CustomerInfo.ICustomer.RecordType
			Get
				' Any text under the key is returned; this getter checks it against no list of
				' allowed values.
				Return CType(Getter("RecordType"), String)
			End Get
			Set(ByVal Value As String)
				' Nothing, an empty string or any other text reaches Setter without validation.
				Setter("RecordType", Value)
			End Set
		End Property

		''' <summary>
		''' SearchName and LabelName have their own Setters. ComputeSearchName and ComputeLabelName
		''' throw in this class, so these hold only what is assigned.
		''' </summary>
		Public Overridable Property SearchName As String Implements CALNENIX.API.CustomerInfo.ICustomer.SearchName
			Get
				' Reads only what is stored; the name parts are not combined at read time, so this
				' value can lag behind a changed FirstName or LastName.
				Return CType(Getter("SearchName"), String)
			End Get
			Set(ByVal Value As String)
				' A value set here stays until the key is written again; no name setter in this
				' class overwrites it.
				Setter("SearchName", Value)
			End Set
		End Property

		''' <summary>
		''' Seventh in the ordering array, right after SearchName, so the two sit side by side in
		''' the sorted descriptor list when both pass the Bindable filter.
		''' </summary>
		Public Overridable Property LabelName As String Implements CALNENIX.API.CustomerInfo.ICustomer.LabelName
			Get
				' A stored value of another type comes back as its text through CType.
				Return CType(Getter("LabelName"), String)
			End Get
			Set(ByVal Value As String)
				' Kept under its own key, so LabelName and SearchName can hold unrelated text.
				Setter("LabelName", Value)
			End Set
		End Property

		''' <summary>
		''' Eighth name in the ordering array, the first Boolean in it.
		''' </summary>
		Public Overridable Property CanPlaceOrderFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CanPlaceOrderFlag
			Get
				' CType to Boolean turns Nothing into False, so an unset flag reads the same as
				' one set to False.
				Return CType(Getter("CanPlaceOrderFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Value is a Boolean, so only True or False reaches Setter from here; the unset
				' state the getter folds into False cannot be written back through this setter.
				Setter("CanPlaceOrderFlag", Value)
			End Set
		End Property

		''' <summary>
		''' BillPrimaryAccountFlag and BillPrimaryEmployerFlag are separate keys, and this class
		''' does not keep them mutually exclusive.
		''' </summary>
		Public Overridable Property BillPrimaryAccountFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.BillPrimaryAccountFlag
			Get
				' A stored number converts by sign: 1 or -1 reads as True and 0 as False. A stored
				' string must parse as a Boolean or a number, so "Y" would throw
				' InvalidCastException.
				Return CType(Getter("BillPrimaryAccountFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Only this key is written; no billing target is recomputed here.
				Setter("BillPrimaryAccountFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Setting FirstName, MiddleName or LastName here does not recompute SearchName, LabelName,
		''' LastFirstName or the salutations.
		''' </summary>
		Public Overridable Property FirstName As String Implements CALNENIX.API.CustomerInfo.ICustomer.FirstName
			Get
				' Returns the stored text untouched; no trimming or change of case happens on
				' read.
				Return CType(Getter("FirstName"), String)
			End Get
			Set(ByVal Value As String)
				' Nothing and "" are both accepted and handed to Setter as given.
				Setter("FirstName", Value)
			End Set
		End Property

		''' <summary>
		''' Eleventh in the ordering array, between FirstName and LastName, matching their order of
		''' declaration.
		''' </summary>
		Public Overridable Property MiddleName As String Implements CALNENIX.API.CustomerInfo.ICustomer.MiddleName
			Get
				' A Nothing result means either that no value was stored or that Nothing was;
				' CType does not tell the two apart.
				Return CType(Getter("MiddleName"), String)
			End Get
			Set(ByVal Value As String)
				' No length or character check is applied before Setter.
				Setter("MiddleName", Value)
			End Set
		End Property

		''' <summary>
		''' LastFirstName further down is read under a separate key, so nothing written here shows
		''' up in that property.
		''' </summary>
		Public Overridable Property LastName As String Implements CALNENIX.API.CustomerInfo.ICustomer.LastName
			Get
				' A stored non-string value comes back as its text via CType.
				Return CType(Getter("LastName"), String)
			End Get
			Set(ByVal Value As String)
				' Any value is accepted, including Nothing and "".
				Setter("LastName", Value)
			End Set
		End Property

		''' <summary>
		''' IsNameCredentialsValid near the end takes a credentials string but throws in this class,
		''' so no validity check runs before this property is written.
		''' </summary>
		Public Overridable Property NameCredentials As String Implements CALNENIX.API.CustomerInfo.ICustomer.NameCredentials
			Get
				' NameCredentialsDesc is read under a different key, so this getter never returns
				' that text.
				Return CType(Getter("NameCredentials"), String)
			End Get
			Set(ByVal Value As String)
				' Passed to Setter without any call to IsNameCredentialsValid.
				Setter("NameCredentials", Value)
			End Set
		End Property

		''' <summary>
		''' Fourteenth in the ordering array, just before the two salutation properties.
		''' </summary>
		Public Overridable Property Nickname As String Implements CALNENIX.API.CustomerInfo.ICustomer.Nickname
			Get
				' There is no fallback to FirstName: an unset Nickname reads as Nothing.
				Return CType(Getter("Nickname"), String)
			End Get
			Set(ByVal Value As String)
				' Only the Nickname key is written.
				Setter("Nickname", Value)
			End Set
		End Property

		''' <summary>
		''' Written directly. ResetSalutations and UpdateSalutation throw in this class, so they do
		''' not change it here.
		''' </summary>
		Public Overridable Property FormalSalutation As String Implements CALNENIX.API.CustomerInfo.ICustomer.FormalSalutation
			Get
				' Returns stored text only; GetDefaultFormalSalutationBeforeNameChanged throws
				' here, so it cannot supply a default either.
				Return CType(Getter("FormalSalutation"), String)
			End Get
			Set(ByVal Value As String)
				' A direct assignment like this is the one path in this class that changes the
				' stored value.
				Setter("FormalSalutation", Value)
			End Set
		End Property

		''' <summary>
		''' ComputeInformalSalutation is Public, unlike the Protected ComputeFormalSalutation, but
		''' it throws here too, so this property changes only by assignment.
		''' </summary>
		Public Overridable Property InformalSalutation As String Implements CALNENIX.API.CustomerInfo.ICustomer.InformalSalutation
			Get
				' Nothing when unset, like the other string properties read through Getter.
				Return CType(Getter("InformalSalutation"), String)
			End Get
			Set(ByVal Value As String)
				' Written straight to Setter with no link to FormalSalutation.
				Setter("InformalSalutation", Value)
			End Set
		End Property

		''' <summary>
		''' Seventeenth in the ordering array. Typed as the ICode interface, so any object
		''' implementing it can be stored, not only one drawn from a particular code list.
		''' </summary>
		Public Overridable Property CustomerClassCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerClassCode
			Get
				' For a reference type, CType passes Nothing through unchanged and throws
				' InvalidCastException if the stored object does not implement ICode.
				Return CType(Getter("CustomerClassCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' The object is stored as given; a code taken from an unrelated list is not
				' rejected here.
				Setter("CustomerClassCode", Value)
			End Set
		End Property

		''' <summary>
		''' This property is not Overridable, unlike CustomerClassCode. A derived class changes its
		''' write path by overriding CustomerClassCode, which the setter calls. The string and code
		''' views share one stored value, because the setter writes through the code property.
		''' </summary>
		Public Property CustomerClassCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerClassCodeString
			Get
				' Reads the same key as CustomerClassCode but passes True as the second argument.
				' It calls Getter directly rather than CustomerClassCode, so an override of
				' CustomerClassCode changes what this setter does but not what this getter
				' returns.
				Return CType(Getter("CustomerClassCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Looks Value up in the list reached through the code object held now, then
				' assigns the result through CustomerClassCode. Because that property is
				' Overridable and is called through Me, an override of it also sees this change.
				' If CustomerClassCode returns Nothing, the List call throws
				' NullReferenceException and nothing is stored.
				Me.CustomerClassCode = Me.CustomerClassCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Setting the status code does not stamp CustomerStatusDate in this class.
		''' </summary>
		Public Overridable Property CustomerStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerStatusCode
			Get
				' Read afresh on every call; the String setter below reads it once, before calling
				' List on it.
				Return CType(Getter("CustomerStatusCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given, with no check against CustomerStatusDate or IsCustomerActive.
				Setter("CustomerStatusCode", Value)
			End Set
		End Property

		''' <summary>
		''' The getter yields the stored value as a String while the setter accepts text and stores
		''' an ICode, so both directions meet in the same key as CustomerStatusCode.
		''' </summary>
		Public Property CustomerStatusCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerStatusCodeString
			Get
				' Passes True as the second argument, where CustomerStatusCode's getter passes
				' only the key; CType then needs a result that converts to String.
				Return CType(Getter("CustomerStatusCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Same lookup-and-assign pattern as CustomerClassCodeString. A CustomerStatusCode
				' of Nothing makes this line throw before anything is stored.
				Me.CustomerStatusCode = Me.CustomerStatusCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Independent of CustomerStatusCode; Nothing reads as Date.MinValue.
		''' </summary>
		Public Overridable Property CustomerStatusDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerStatusDate
			Get
				' CType to Date turns Nothing into Date.MinValue (1/1/0001 00:00:00). Callers
				' testing for "no status date" must compare against that value.
				Return CType(Getter("CustomerStatusDate"), Date)
			End Get
			Set(ByVal Value As Date)
				' Writing Date.MinValue here gives a value that reads back exactly like a date
				' that was never set.
				Setter("CustomerStatusDate", Value)
			End Set
		End Property

		''' <summary>
		''' The six Allow flags that follow are separate keys; none is derived from another, and
		''' PublishPrimaryFaxFlag is stored apart from this one.
		''' </summary>
		Public Overridable Property AllowFaxFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowFaxFlag
			Get
				' Twentieth name in the ordering array, heading the run of Allow flags in a sorted
				' descriptor list.
				Return CType(Getter("AllowFaxFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Writes the flag key only; PrimaryFax is left as it is.
				Setter("AllowFaxFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Independent of PrimaryEmailAddress; clearing this flag does not blank the address.
		''' </summary>
		Public Overridable Property AllowEmailFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowEmailFlag
			Get
				' A stored string "False" converts to False and "True" to True, without regard to
				' letter case.
				Return CType(Getter("AllowEmailFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Only True or False can be written through this Boolean setter.
				Setter("AllowEmailFlag", Value)
			End Set
		End Property

		''' <summary>
		''' AllowPhoneFlag and PublishPrimaryPhoneFlag are different keys with no rule between them
		''' here.
		''' </summary>
		Public Overridable Property AllowPhoneFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowPhoneFlag
			Get
				' An unset key reads as False through CType.
				Return CType(Getter("AllowPhoneFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without touching HomePhone, WorkPhone or PrimaryPhone.
				Setter("AllowPhoneFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Twenty-third name in the ordering array.
		''' </summary>
		Public Overridable Property AllowLabelSalesFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowLabelSalesFlag
			Get
				' A stored 0 reads as False and any other number as True.
				Return CType(Getter("AllowLabelSalesFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Only this key changes.
				Setter("AllowLabelSalesFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Independent of SolicitationRemovalDate; clearing this flag does not set that date here.
		''' </summary>
		Public Overridable Property AllowSolicitationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowSolicitationFlag
			Get
				' Twenty-fourth ordering name; a stored 0 reads as False and any other number as
				' True.
				Return CType(Getter("AllowSolicitationFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' A Boolean parameter, so once written the key holds True or False and the unset
				' state is gone.
				Setter("AllowSolicitationFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Twenty-fifth ordering name, the last of the Allow flags in the array.
		''' </summary>
		Public Overridable Property AllowInternalMailFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowInternalMailFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("AllowInternalMailFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("AllowInternalMailFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Twenty-sixth ordering name, directly after the Allow flags.
		''' </summary>
		Public Overridable Property SolicitationRemovalDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.SolicitationRemovalDate
			Get
				' Nothing reads as Date.MinValue; a stored string that is not a date makes CType
				' throw InvalidCastException.
				Return CType(Getter("SolicitationRemovalDate"), Date)
			End Get
			Set(ByVal Value As Date)
				' Any Date is accepted, including Date.MinValue and Date.MaxValue.
				Setter("SolicitationRemovalDate", Value)
			End Set
		End Property

		''' <summary>
		''' TaxableFlag, TaxExemptId and TaxExemptInfoList are stored apart; none is checked against
		''' the others here.
		''' </summary>
		Public Overridable Property TaxableFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.TaxableFlag
			Get
				' A stored 1 reads as True and 0 as False; Nothing also reads as False.
				Return CType(Getter("TaxableFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Writing False does not clear TaxExemptId.
				Setter("TaxableFlag", Value)
			End Set
		End Property

		''' <summary>
		''' A free string with no format check here, stored under its own key.
		''' </summary>
		Public Overridable Property FederalTaxId As String Implements CALNENIX.API.CustomerInfo.ICustomer.FederalTaxId
			Get
				' Returns Nothing when unset; a stored number comes back as its text.
				Return CType(Getter("FederalTaxId"), String)
			End Get
			Set(ByVal Value As String)
				' Written without comparing it with VATId or TaxExemptId.
				Setter("FederalTaxId", Value)
			End Set
		End Property

		''' <summary>
		''' Twenty-ninth ordering name, between FederalTaxId and TaxExemptId.
		''' </summary>
		Public Overridable Property VATId As String Implements CALNENIX.API.CustomerInfo.ICustomer.VATId
			Get
				' Nothing when unset.
				Return CType(Getter("VATId"), String)
			End Get
			Set(ByVal Value As String)
				' Any string is accepted.
				Setter("VATId", Value)
			End Set
		End Property

		''' <summary>
		''' Thirtieth ordering name; TaxExemptInfoList is read under a separate key.
		''' </summary>
		Public Overridable Property TaxExemptId As String Implements CALNENIX.API.CustomerInfo.ICustomer.TaxExemptId
			Get
				' Returns the stored text or Nothing.
				Return CType(Getter("TaxExemptId"), String)
			End Get
			Set(ByVal Value As String)
				' Written without changing TaxableFlag.
				Setter("TaxExemptId", Value)
			End Set
		End Property

		''' <summary>
		''' A mapped string read under the key "Ssn". SsnEncrypted is a different, unmapped field.
		''' </summary>
		Public Overridable Property Ssn As String Implements CALNENIX.API.CustomerInfo.ICustomer.Ssn
			Get
				' Returns the stored text as it is; no reformatting happens on read.
				Return CType(Getter("Ssn"), String)
			End Get
			Set(ByVal Value As String)
				' Thirty-first ordering name; the value goes to Setter without a format check.
				Setter("Ssn", Value)
			End Set
		End Property

		''' <summary>
		''' Thirty-second ordering name; GenderCodeString further down reads the same key.
		''' </summary>
		Public Overridable Property GenderCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.GenderCode
			Get
				' CType to ICode passes Nothing through and throws InvalidCastException for an
				' object that does not implement ICode.
				Return CType(Getter("GenderCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' No check against a code list happens before the write.
				Setter("GenderCode", Value)
			End Set
		End Property

		''' <summary>
		''' Not Overridable; a derived class changes the write path by overriding GenderCode, which
		''' the setter assigns through Me.
		''' </summary>
		Public Property GenderCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.GenderCodeString
			Get
				' The same key as GenderCode, read with True as the second argument.
				Return CType(Getter("GenderCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Same pattern as CustomerClassCodeString. The current GenderCode object supplies
				' the list, so it must be non-Nothing when this runs.
				Me.GenderCode = Me.GenderCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' A missing birth date reads as Date.MinValue; the Age string is not computed from it
		''' here.
		''' </summary>
		Public Overridable Property BirthDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.BirthDate
			Get
				' Nothing converts to Date.MinValue, which callers must treat as no birth date.
				Return CType(Getter("BirthDate"), Date)
			End Get
			Set(ByVal Value As Date)
				' Any Date is written as given, including dates after today; no range check is
				' made.
				Setter("BirthDate", Value)
			End Set
		End Property

		''' <summary>
		''' Thirty-fourth ordering name; the String companion below is not in the ordering array.
		''' </summary>
		Public Overridable Property EthnicityCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.EthnicityCode
			Get
				' Nothing passes through as Nothing.
				Return CType(Getter("EthnicityCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored without a list check.
				Setter("EthnicityCode", Value)
			End Set
		End Property

		''' <summary>
		''' Shares the EthnicityCode key with the property above.
		''' </summary>
		Public Property EthnicityCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.EthnicityCodeString
			Get
				' Reads the shared key with True as the second argument.
				Return CType(Getter("EthnicityCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Reads EthnicityCode once, asks its List for Value and writes ToCodeObject's
				' result back through EthnicityCode; a Nothing EthnicityCode throws
				' NullReferenceException before anything is stored.
				Me.EthnicityCode = Me.EthnicityCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Thirty-fifth ordering name.
		''' </summary>
		Public Overridable Property AnnualIncomeRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.AnnualIncomeRangeCode
			Get
				' Returns Nothing when unset.
				Return CType(Getter("AnnualIncomeRangeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Any ICode, or Nothing, is stored as given.
				Setter("AnnualIncomeRangeCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the AnnualIncomeRangeCode key.
		''' </summary>
		Public Property AnnualIncomeRangeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.AnnualIncomeRangeCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("AnnualIncomeRangeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Order of steps: read AnnualIncomeRangeCode, call List(Value), call ToCodeObject,
				' then assign. If List or ToCodeObject throws, the stored code is left unchanged.
				Me.AnnualIncomeRangeCode = Me.AnnualIncomeRangeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Thirty-sixth ordering name.
		''' </summary>
		Public Overridable Property JobFunctionCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.JobFunctionCode
			Get
				' Nothing passes through; an object not implementing ICode throws
				' InvalidCastException.
				Return CType(Getter("JobFunctionCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored without validation.
				Setter("JobFunctionCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the JobFunctionCode key.
		''' </summary>
		Public Property JobFunctionCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.JobFunctionCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("JobFunctionCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Whatever ToCodeObject returns is assigned unchecked, including Nothing if it
				' returns that.
				Me.JobFunctionCode = Me.JobFunctionCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Thirty-seventh ordering name.
		''' </summary>
		Public Overridable Property RevenueRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.RevenueRangeCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("RevenueRangeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Written as given.
				Setter("RevenueRangeCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the RevenueRangeCode key.
		''' </summary>
		Public Property RevenueRangeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.RevenueRangeCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("RevenueRangeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' The lookup uses the RevenueRangeCode object held at the moment of the call, so
				' it must be set before text can be assigned here.
				Me.RevenueRangeCode = Me.RevenueRangeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Thirty-eighth ordering name, the last of the range codes.
		''' </summary>
		Public Overridable Property StaffRangeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.StaffRangeCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("StaffRangeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Written as given.
				Setter("StaffRangeCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the StaffRangeCode key.
		''' </summary>
		Public Property StaffRangeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.StaffRangeCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("StaffRangeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Goes through the Overridable StaffRangeCode in both directions, so an override
				' of that property governs what is read and what is written.
				Me.StaffRangeCode = Me.StaffRangeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Thirty-ninth ordering name.
		''' </summary>
		Public Overridable Property FoundationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.FoundationFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("FoundationFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Not linked to the FundRaising matching fields that follow.
				Setter("FoundationFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Fortieth ordering name, followed in the array by the percent and the limit.
		''' </summary>
		Public Overridable Property FundRaisingMatchingFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingMatchingFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("FundRaisingMatchingFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Writing False leaves FundRaisingMatchingPercent and FundRaisingMatchingLimit as
				' they were.
				Setter("FundRaisingMatchingFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Stored apart from FundRaisingMatchingFlag; this class enforces no relation between flag,
		''' percent and limit.
		''' </summary>
		Public Overridable Property FundRaisingMatchingPercent As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingMatchingPercent
			Get
				' Nothing converts to 0D. This class enforces no range on the percent value.
				Return CType(Getter("FundRaisingMatchingPercent"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				' Any Decimal is passed on, including negatives and values above 100.
				Setter("FundRaisingMatchingPercent", Value)
			End Set
		End Property

		''' <summary>
		''' Forty-second ordering name; a Long, so it holds whole amounts only.
		''' </summary>
		Public Overridable Property FundRaisingMatchingLimit As Long Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingMatchingLimit
			Get
				' Long holds whole values only. If Getter hands back a Decimal, CType rounds it to
				' even, so 1000.5 becomes 1000 and 1001.5 becomes 1002.
				Return CType(Getter("FundRaisingMatchingLimit"), Long)
			End Get
			Set(ByVal Value As Long)
				' A Long Value is stored without a range check; 0 written here reads back like a
				' missing limit.
				Setter("FundRaisingMatchingLimit", Value)
			End Set
		End Property

		''' <summary>
		''' Forty-third ordering name.
		''' </summary>
		Public Overridable Property EnforceCommitteeStructureFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.EnforceCommitteeStructureFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("EnforceCommitteeStructureFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("EnforceCommitteeStructureFlag", Value)
			End Set
		End Property

		''' <summary>
		''' A mapped flag; OverrideDuplicateCheck and PotentialDuplicateReviewFlag are stored apart
		''' from it.
		''' </summary>
		Public Overridable Property NotADuplicateFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.NotADuplicateFlag
			Get
				' An unset key reads as False, the same as an explicit False.
				Return CType(Getter("NotADuplicateFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Only this key is written; PotentialDuplicateReviewFlag keeps its value.
				Setter("NotADuplicateFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Written separately from MergedToSubCustomer; the pair is not validated together here.
		''' </summary>
		Public Overridable Property MergedToMasterCustomer As String Implements CALNENIX.API.CustomerInfo.ICustomer.MergedToMasterCustomer
			Get
				' Returns Nothing when no merge target is stored.
				Return CType(Getter("MergedToMasterCustomer"), String)
			End Get
			Set(ByVal Value As String)
				' Written without checking that MergedToSubCustomer is set.
				Setter("MergedToMasterCustomer", Value)
			End Set
		End Property

		''' <summary>
		''' Forty-sixth ordering name, right after MergedToMasterCustomer.
		''' </summary>
		Public Overridable Property MergedToSubCustomer As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.MergedToSubCustomer
			Get
				' Nothing reads as 0, so a sub-customer of 0 and no merge target look the same
				' through this getter.
				Return CType(Getter("MergedToSubCustomer"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Any Integer is passed on.
				Setter("MergedToSubCustomer", Value)
			End Set
		End Property

		''' <summary>
		''' Forty-seventh ordering name.
		''' </summary>
		Public Overridable Property ExhibitorFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.ExhibitorFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("ExhibitorFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Does not touch ExhibitionCustomer or ExhibitionBoothRequests.
				Setter("ExhibitorFlag", Value)
			End Set
		End Property

		''' <summary>
		''' An Integer where Nothing reads as 0. DisplayVIPCommitteePriority is a separate string.
		''' </summary>
		Public Overridable Property VipCommitteePriority As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.VipCommitteePriority
			Get
				' A stored Long above Integer.MaxValue, such as 3000000000, makes CType throw
				' OverflowException.
				Return CType(Getter("VipCommitteePriority"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Written without updating DisplayVIPCommitteePriority.
				Setter("VipCommitteePriority", Value)
			End Set
		End Property

		''' <summary>
		''' Forty-ninth ordering name.
		''' </summary>
		Public Overridable Property HomePhone As String Implements CALNENIX.API.CustomerInfo.ICustomer.HomePhone
			Get
				' Returns Nothing when unset.
				Return CType(Getter("HomePhone"), String)
			End Get
			Set(ByVal Value As String)
				' Written without a format check and without changing PublishHomePhoneFlag.
				Setter("HomePhone", Value)
			End Set
		End Property

		''' <summary>
		''' Fiftieth ordering name.
		''' </summary>
		Public Overridable Property WorkPhone As String Implements CALNENIX.API.CustomerInfo.ICustomer.WorkPhone
			Get
				' Returns Nothing when unset.
				Return CType(Getter("WorkPhone"), String)
			End Get
			Set(ByVal Value As String)
				' Written without changing PublishWorkPhoneFlag.
				Setter("WorkPhone", Value)
			End Set
		End Property

		''' <summary>
		''' This string and PrimaryPhoneRecord are read under different keys and are not kept in
		''' step here.
		''' </summary>
		Public Overridable Property PrimaryPhone As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryPhone
			Get
				' Reads only the string key; PrimaryPhoneRecord is not consulted.
				Return CType(Getter("PrimaryPhone"), String)
			End Get
			Set(ByVal Value As String)
				' Writing the string does not update PrimaryPhoneRecord.
				Setter("PrimaryPhone", Value)
			End Set
		End Property

		''' <summary>
		''' Fifty-second ordering name.
		''' </summary>
		Public Overridable Property PrimaryFax As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFax
			Get
				' Returns Nothing when unset; PrimaryFaxRecord is read under another key.
				Return CType(Getter("PrimaryFax"), String)
			End Get
			Set(ByVal Value As String)
				' Written without touching PrimaryFaxRecord or PublishPrimaryFaxFlag.
				Setter("PrimaryFax", Value)
			End Set
		End Property

		''' <summary>
		''' Separate from PrimaryEmailRecord, which has its own key.
		''' </summary>
		Public Overridable Property PrimaryEmailAddress As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryEmailAddress
			Get
				' Returns the stored text; no check that it looks like an address happens here.
				Return CType(Getter("PrimaryEmailAddress"), String)
			End Get
			Set(ByVal Value As String)
				' Written without updating PrimaryEmailRecord.
				Setter("PrimaryEmailAddress", Value)
			End Set
		End Property

		''' <summary>
		''' Fifty-fourth ordering name; PrimaryWebRecord is a separate key.
		''' </summary>
		Public Overridable Property PrimaryUrl As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryUrl
			Get
				' Returns Nothing when unset.
				Return CType(Getter("PrimaryUrl"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("PrimaryUrl", Value)
			End Set
		End Property

		''' <summary>
		''' Fifty-fifth ordering name.
		''' </summary>
		Public Overridable Property PrimaryJobTitle As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryJobTitle
			Get
				' Returns the stored title or Nothing.
				Return CType(Getter("PrimaryJobTitle"), String)
			End Get
			Set(ByVal Value As String)
				' Written without setting IsPrimaryJobTitleChangedByAddress.
				Setter("PrimaryJobTitle", Value)
			End Set
		End Property

		''' <summary>
		''' PrimaryPhoneLocationCode, PrimaryEmailLocationCode and PrimaryFaxLocationCode each
		''' follow the ICode-plus-String pattern of CustomerClassCode.
		''' </summary>
		Public Overridable Property PrimaryPhoneLocationCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryPhoneLocationCode
			Get
				' Nothing passes through; the String companion below would then fail on its List
				' call.
				Return CType(Getter("PrimaryPhoneLocationCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("PrimaryPhoneLocationCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the PrimaryPhoneLocationCode key.
		''' </summary>
		Public Property PrimaryPhoneLocationCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryPhoneLocationCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("PrimaryPhoneLocationCode", True), String)
			End Get
			Set(ByVal Value As String)
				' The assignment goes through the Overridable PrimaryPhoneLocationCode, so an
				' override of it sees this write.
				Me.PrimaryPhoneLocationCode = Me.PrimaryPhoneLocationCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Fifty-seventh ordering name.
		''' </summary>
		Public Overridable Property PrimaryEmailLocationCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryEmailLocationCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("PrimaryEmailLocationCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("PrimaryEmailLocationCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the PrimaryEmailLocationCode key.
		''' </summary>
		Public Property PrimaryEmailLocationCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryEmailLocationCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("PrimaryEmailLocationCode", True), String)
			End Get
			Set(ByVal Value As String)
				' A Nothing PrimaryEmailLocationCode makes this line throw NullReferenceException
				' before anything is stored.
				Me.PrimaryEmailLocationCode = Me.PrimaryEmailLocationCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Fifty-eighth ordering name, the last of the location codes.
		''' </summary>
		Public Overridable Property PrimaryFaxLocationCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFaxLocationCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("PrimaryFaxLocationCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("PrimaryFaxLocationCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the PrimaryFaxLocationCode key.
		''' </summary>
		Public Property PrimaryFaxLocationCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFaxLocationCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("PrimaryFaxLocationCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Reads the current code, looks Value up through its List, and assigns the
				' converted result back.
				Me.PrimaryFaxLocationCode = Me.PrimaryFaxLocationCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' The Publish* flags are stored apart from the matching contact strings; clearing one does
		''' not blank the value.
		''' </summary>
		Public Overridable Property PublishPrimaryFaxFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PublishPrimaryFaxFlag
			Get
				' Fifty-ninth ordering name, first of the five Publish flags.
				Return CType(Getter("PublishPrimaryFaxFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("PublishPrimaryFaxFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Sixtieth ordering name.
		''' </summary>
		Public Overridable Property PublishPrimaryPhoneFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PublishPrimaryPhoneFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("PublishPrimaryPhoneFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing PrimaryPhone.
				Setter("PublishPrimaryPhoneFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Sixty-first ordering name.
		''' </summary>
		Public Overridable Property PublishPrimaryEmailFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PublishPrimaryEmailFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("PublishPrimaryEmailFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing PrimaryEmailAddress.
				Setter("PublishPrimaryEmailFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Sixty-second ordering name.
		''' </summary>
		Public Overridable Property PublishHomePhoneFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PublishHomePhoneFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("PublishHomePhoneFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing HomePhone.
				Setter("PublishHomePhoneFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Sixty-third ordering name.
		''' </summary>
		Public Overridable Property PublishWorkPhoneFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PublishWorkPhoneFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("PublishWorkPhoneFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing WorkPhone.
				Setter("PublishWorkPhoneFlag", Value)
			End Set
		End Property

		''' <summary>
		''' A plain string, not an ICode, so it has no String/code pair.
		''' </summary>
		Public Overridable Property DefaultLanguageCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.DefaultLanguageCode
			Get
				' Returns the stored text or Nothing; PreferredLanguageCodeList is a separate
				' field.
				Return CType(Getter("DefaultLanguageCode"), String)
			End Get
			Set(ByVal Value As String)
				' Written without a check against any language list.
				Setter("DefaultLanguageCode", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so callers can
		''' only read them. AddedOn and ChangedOn read as Date.MinValue when Getter returns Nothing.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomer.AddedBy
			Get
				' Sixty-fifth ordering name; with no setter, a descriptor for it can only read.
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		''' <summary>
		''' Sixty-sixth ordering name.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomer.AddedOn
			Get
				' Nothing converts to Date.MinValue.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Sixty-seventh ordering name.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomer.ChangedBy
			Get
				' Returns Nothing when unset.
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		''' <summary>
		''' Sixty-eighth ordering name.
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomer.ChangedOn
			Get
				' Nothing converts to Date.MinValue.
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Read-only Long; a missing value reads as 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.CustomerInfo.ICustomer.ConcurrencyId
			Get
				' A stored Integer widens to Long without loss; Nothing gives 0.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' A Long ID stored apart from ApplicationImage; changing it does not reload that object
		''' here.
		''' </summary>
		Public Overridable Property ImageId As Long Implements CALNENIX.API.CustomerInfo.ICustomer.ImageId
			Get
				' Nothing reads as 0.
				Return CType(Getter("ImageId"), Long)
			End Get
			Set(ByVal Value As Long)
				' Any Long is accepted, including 0 and negatives.
				Setter("ImageId", Value)
			End Set
		End Property

		''' <summary>
		''' Seventy-first ordering name.
		''' </summary>
		Public Overridable Property BillPrimaryEmployerFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.BillPrimaryEmployerFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("BillPrimaryEmployerFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without checking PrimaryEmployer.
				Setter("BillPrimaryEmployerFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Related collections from here on are read-only references obtained from Getter. Callers
		''' change the contents, not the reference. CType throws InvalidCastException if the object
		''' under the key does not implement the interface.
		''' </summary>
		Public Overridable ReadOnly Property ApplicationEventCustomers As CALNENIX.API.ApplicationInfo.IApplicationEventCustomers Implements CALNENIX.API.CustomerInfo.ICustomer.ApplicationEventCustomers
			Get
				' Each read calls Getter again; this class caches nothing, so a caller that needs
				' one stable reference should keep the returned object.
				Return CType(Getter("ApplicationEventCustomers"), CALNENIX.API.ApplicationInfo.IApplicationEventCustomers)
			End Get
		End Property

		''' <summary>
		''' Not in the PropertyDescriptors ordering array; if a descriptor for it passes the
		''' Bindable filter, it lands after the listed names.
		''' </summary>
		Public Overridable ReadOnly Property ApplicationOrganizationUnits As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits Implements CALNENIX.API.CustomerInfo.ICustomer.ApplicationOrganizationUnits
			Get
				' CType to an interface keeps Nothing as Nothing, so callers check the result
				' before using it.
				Return CType(Getter("ApplicationOrganizationUnits"), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
			End Get
		End Property

		''' <summary>
		''' One of several ICustomerActivities properties, each read under its own key.
		''' </summary>
		Public Overridable ReadOnly Property Activities As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.Activities
			Get
				' Read-only here; to change the activities, callers work on the returned
				' collection.
				Return CType(Getter("Activities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property

		''' <summary>
		''' Shares the ICustomerActivities type with Activities but is read under its own key, so
		''' the two are not assumed to hold the same items.
		''' </summary>
		Public Overridable ReadOnly Property AllRelatedActivities As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.AllRelatedActivities
			Get
				' Reads the AllRelatedActivities key, never the Activities key.
				Return CType(Getter("AllRelatedActivities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property

		''' <summary>
		''' Read-only view list under its own key; CustomerStatusCode is not derived from it here.
		''' </summary>
		Public Overridable ReadOnly Property CustomerStatusList As CALNENIX.API.CustomerInfo.ICustomerStatusViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerStatusList
			Get
				' Returns Nothing if Getter does, and throws InvalidCastException for a value of
				' another type.
				Return CType(Getter("CustomerStatusList"), CALNENIX.API.CustomerInfo.ICustomerStatusViewList)
			End Get
		End Property

		''' <summary>
		''' Addresses, AddressDetails and CustomerAddressView are three keys with three types; none
		''' is built from another here.
		''' </summary>
		Public Overridable ReadOnly Property Addresses As CALNENIX.API.CustomerInfo.ICustomerAddresses Implements CALNENIX.API.CustomerInfo.ICustomer.Addresses
			Get
				' Read on every call with no caching.
				Return CType(Getter("Addresses"), CALNENIX.API.CustomerInfo.ICustomerAddresses)
			End Get
		End Property

		''' <summary>
		''' Same type family as ReadonlyAddressDetailList, but that one is a Friend field, not a
		''' Getter key.
		''' </summary>
		Public Overridable ReadOnly Property AddressDetails As CALNENIX.API.CustomerInfo.ICustomerAddressDetails Implements CALNENIX.API.CustomerInfo.ICustomer.AddressDetails
			Get
				' Returns whatever object is stored under the key.
				Return CType(Getter("AddressDetails"), CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property Aliases As CALNENIX.API.CustomerInfo.ICustomerAliases Implements CALNENIX.API.CustomerInfo.ICustomer.Aliases
			Get
				' Getter is called on every read.
				Return CType(Getter("Aliases"), CALNENIX.API.CustomerInfo.ICustomerAliases)
			End Get
		End Property

		''' <summary>
		''' A single object type rather than a collection, read under its own key.
		''' </summary>
		Public Overridable ReadOnly Property APVendor As CALNENIX.API.CustomerInfo.ICustomerAPVendor Implements CALNENIX.API.CustomerInfo.ICustomer.APVendor
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("APVendor"), CALNENIX.API.CustomerInfo.ICustomerAPVendor)
			End Get
		End Property

		''' <summary>
		''' Read-only; this class adds no audit entries.
		''' </summary>
		Public Overridable ReadOnly Property AuditHistories As CALNENIX.API.CustomerInfo.ICustomerAuditHistories Implements CALNENIX.API.CustomerInfo.ICustomer.AuditHistories
			Get
				' Read on each call.
				Return CType(Getter("AuditHistories"), CALNENIX.API.CustomerInfo.ICustomerAuditHistories)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property BasisHistories As CALNENIX.API.CustomerInfo.ICustomerBasisHistories Implements CALNENIX.API.CustomerInfo.ICustomer.BasisHistories
			Get
				' Read on each call.
				Return CType(Getter("BasisHistories"), CALNENIX.API.CustomerInfo.ICustomerBasisHistories)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference under the key "CEs".
		''' </summary>
		Public Overridable ReadOnly Property CEs As CALNENIX.API.CustomerInfo.ICustomerCEs Implements CALNENIX.API.CustomerInfo.ICustomer.CEs
			Get
				' Cast to ICustomerCEs; an object of another type throws InvalidCastException.
				Return CType(Getter("CEs"), CALNENIX.API.CustomerInfo.ICustomerCEs)
			End Get
		End Property

		''' <summary>
		''' Typed from the CertificationInfo namespace; AllCertifications further down is a Friend
		''' field of the same type.
		''' </summary>
		Public Overridable ReadOnly Property Certifications As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications Implements CALNENIX.API.CustomerInfo.ICustomer.Certifications
			Get
				' Read on each call.
				Return CType(Getter("Certifications"), CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			End Get
		End Property

		''' <summary>
		''' Communications is read through Getter, while the non-primary and read-only communication
		''' lists are Friend fields.
		''' </summary>
		Public Overridable ReadOnly Property Communications As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.Communications
			Get
				' Read on each call.
				Return CType(Getter("Communications"), CALNENIX.API.CustomerInfo.ICustomerCommunications)
			End Get
		End Property

		''' <summary>
		''' Read-only; CreateCreditCardOfRecord and AddCreditCardOfRecord throw here and add nothing
		''' to it.
		''' </summary>
		Public Overridable ReadOnly Property CreditCards As CALNENIX.API.CustomerInfo.ICustomerCreditCards Implements CALNENIX.API.CustomerInfo.ICustomer.CreditCards
			Get
				' Read on each call.
				Return CType(Getter("CreditCards"), CALNENIX.API.CustomerInfo.ICustomerCreditCards)
			End Get
		End Property

		''' <summary>
		''' Read-only view under its own key.
		''' </summary>
		Public Overridable ReadOnly Property CreditInfoList As CALNENIX.API.CustomerInfo.ICustomerCreditInfoList Implements CALNENIX.API.CustomerInfo.ICustomer.CreditInfoList
			Get
				' Read on each call.
				Return CType(Getter("CreditInfoList"), CALNENIX.API.CustomerInfo.ICustomerCreditInfoList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter, unlike MembershipsCurrent, which is a Friend field.
		''' </summary>
		Public Overridable ReadOnly Property CurrentMembershipInfoList As CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList Implements CALNENIX.API.CustomerInfo.ICustomer.CurrentMembershipInfoList
			Get
				' Read on each call.
				Return CType(Getter("CurrentMembershipInfoList"), CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property Demographics As CALNENIX.API.CustomerInfo.ICustomerDemographics Implements CALNENIX.API.CustomerInfo.ICustomer.Demographics
			Get
				' Read on each call.
				Return CType(Getter("Demographics"), CALNENIX.API.CustomerInfo.ICustomerDemographics)
			End Get
		End Property

		''' <summary>
		''' Singular type, read under the key "Directory".
		''' </summary>
		Public Overridable ReadOnly Property Directory As CALNENIX.API.CustomerInfo.ICustomerDirectory Implements CALNENIX.API.CustomerInfo.ICustomer.Directory
			Get
				' IncludeInDirectoryFlag does not affect what this returns.
				Return CType(Getter("Directory"), CALNENIX.API.CustomerInfo.ICustomerDirectory)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property DuplicateCustomerGroupDetails As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails Implements CALNENIX.API.CustomerInfo.ICustomer.DuplicateCustomerGroupDetails
			Get
				' Read on each call.
				Return CType(Getter("DuplicateCustomerGroupDetails"), CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
			End Get
		End Property

		''' <summary>
		''' Read-only list reference.
		''' </summary>
		Public Overridable ReadOnly Property EducationList As CALNENIX.API.CustomerInfo.ICustomerEducationList Implements CALNENIX.API.CustomerInfo.ICustomer.EducationList
			Get
				' Read on each call.
				Return CType(Getter("EducationList"), CALNENIX.API.CustomerInfo.ICustomerEducationList)
			End Get
		End Property

		''' <summary>
		''' Read-only collection; GetBestPriceForProduct throws here and does not consult it.
		''' </summary>
		Public Overridable ReadOnly Property Products As CALNENIX.API.CustomerInfo.ICustomerProducts Implements CALNENIX.API.CustomerInfo.ICustomer.Products
			Get
				' Read on each call.
				Return CType(Getter("Products"), CALNENIX.API.CustomerInfo.ICustomerProducts)
			End Get
		End Property

		''' <summary>
		''' Read-only; CreateRelatedDocument and DeleteRelatedDocument throw here and do not change
		''' it.
		''' </summary>
		Public Overridable ReadOnly Property RelatedDocuments As CALNENIX.API.CustomerInfo.ICustomerRelatedDocuments Implements CALNENIX.API.CustomerInfo.ICustomer.RelatedDocuments
			Get
				' Read on each call.
				Return CType(Getter("RelatedDocuments"), CALNENIX.API.CustomerInfo.ICustomerRelatedDocuments)
			End Get
		End Property

		''' <summary>
		''' Relationships, SavedRelationships and LiveRelationships share ICustomerRelationships;
		''' the first two read Getter keys, the third is a Friend field.
		''' </summary>
		Public Overridable ReadOnly Property Relationships As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements CALNENIX.API.CustomerInfo.ICustomer.Relationships
			Get
				' Read on each call.
				Return CType(Getter("Relationships"), CALNENIX.API.CustomerInfo.ICustomerRelationships)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property SpecialNeeds As CALNENIX.API.CustomerInfo.ICustomerSpecialNeeds Implements CALNENIX.API.CustomerInfo.ICustomer.SpecialNeeds
			Get
				' Read on each call.
				Return CType(Getter("SpecialNeeds"), CALNENIX.API.CustomerInfo.ICustomerSpecialNeeds)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property Specialties As CALNENIX.API.CustomerInfo.ICustomerSpecialties Implements CALNENIX.API.CustomerInfo.ICustomer.Specialties
			Get
				' Read on each call.
				Return CType(Getter("Specialties"), CALNENIX.API.CustomerInfo.ICustomerSpecialties)
			End Get
		End Property

		''' <summary>
		''' Typed from the CertificationInfo namespace, like Certifications.
		''' </summary>
		Public Overridable ReadOnly Property CertificationCustomerRequirements As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements Implements CALNENIX.API.CustomerInfo.ICustomer.CertificationCustomerRequirements
			Get
				' Read on each call.
				Return CType(Getter("CertificationCustomerRequirements"), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
			End Get
		End Property

		''' <summary>
		''' ARReceipts, OrderTransactionAnalysisReceipts and RecentReceipts share IARReceipts; the
		''' first two read Getter keys, RecentReceipts is a field.
		''' </summary>
		Public Overridable ReadOnly Property ARReceipts As CALNENIX.API.AccountingInfo.IARReceipts Implements CALNENIX.API.CustomerInfo.ICustomer.ARReceipts
			Get
				' Read on each call.
				Return CType(Getter("ARReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property ARVouchers As CALNENIX.API.AccountingInfo.IARVouchers Implements CALNENIX.API.CustomerInfo.ICustomer.ARVouchers
			Get
				' Read on each call.
				Return CType(Getter("ARVouchers"), CALNENIX.API.AccountingInfo.IARVouchers)
			End Get
		End Property

		''' <summary>
		''' Also typed ICustomerActivities, under yet another key.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingAppealActivityDetails As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingAppealActivityDetails
			Get
				' Reads its own key, so its items are not assumed to match Activities.
				Return CType(Getter("FundRaisingAppealActivityDetails"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingCredits As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingCredits
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingCredits"), CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			End Get
		End Property

		''' <summary>
		''' A single object, not a collection.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingCustomer As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingCustomer
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("FundRaisingCustomer"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingCustomerRecognitions As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingCustomerRecognitions
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingCustomerRecognitions"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingPlannedGivings As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingPlannedGivings
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingPlannedGivings"), CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingProposals As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingProposals
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingProposals"), CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
			End Get
		End Property

		''' <summary>
		''' HotelReservations and HotelReservationDetails are two keys with two types.
		''' </summary>
		Public Overridable ReadOnly Property HotelReservations As CALNENIX.API.MiscellaneousInfo.IHotelReservations Implements CALNENIX.API.CustomerInfo.ICustomer.HotelReservations
			Get
				' Read on each call.
				Return CType(Getter("HotelReservations"), CALNENIX.API.MiscellaneousInfo.IHotelReservations)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property HotelReservationDetails As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails Implements CALNENIX.API.CustomerInfo.ICustomer.HotelReservationDetails
			Get
				' Read on each call.
				Return CType(Getter("HotelReservationDetails"), CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property OrderPurchasingGroupDetails As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails Implements CALNENIX.API.CustomerInfo.ICustomer.OrderPurchasingGroupDetails
			Get
				' Read on each call.
				Return CType(Getter("OrderPurchasingGroupDetails"), CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property SpeakerAppearances As CALNENIX.API.SpeakerInfo.ISpeakerAppearances Implements CALNENIX.API.CustomerInfo.ICustomer.SpeakerAppearances
			Get
				' Read on each call.
				Return CType(Getter("SpeakerAppearances"), CALNENIX.API.SpeakerInfo.ISpeakerAppearances)
			End Get
		End Property

		''' <summary>
		''' A single object, not a collection.
		''' </summary>
		Public Overridable ReadOnly Property SpeakerCustomer As CALNENIX.API.SpeakerInfo.ISpeakerCustomer Implements CALNENIX.API.CustomerInfo.ICustomer.SpeakerCustomer
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("SpeakerCustomer"), CALNENIX.API.SpeakerInfo.ISpeakerCustomer)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property SubscriptionQualMasters As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters Implements CALNENIX.API.CustomerInfo.ICustomer.SubscriptionQualMasters
			Get
				' Read on each call.
				Return CType(Getter("SubscriptionQualMasters"), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
			End Get
		End Property

		''' <summary>
		''' WebUserID and SSOWebUserID are strings held in fields; this collection is read
		''' separately.
		''' </summary>
		Public Overridable ReadOnly Property WebUsers As CALNENIX.API.WebInfo.IWebUsers Implements CALNENIX.API.CustomerInfo.ICustomer.WebUsers
			Get
				' Read on each call.
				Return CType(Getter("WebUsers"), CALNENIX.API.WebInfo.IWebUsers)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property ExhibitionBoothRequests As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests Implements CALNENIX.API.CustomerInfo.ICustomer.ExhibitionBoothRequests
			Get
				' Read on each call.
				Return CType(Getter("ExhibitionBoothRequests"), CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
			End Get
		End Property

		''' <summary>
		''' A single object; ExhibitorFlag is not derived from it here.
		''' </summary>
		Public Overridable ReadOnly Property ExhibitionCustomer As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer Implements CALNENIX.API.CustomerInfo.ICustomer.ExhibitionCustomer
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("ExhibitionCustomer"), CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)
			End Get
		End Property

		''' <summary>
		''' Read through Getter, while the current, past and future committee lists are Friend
		''' fields.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembershipsAll As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembershipsAll
			Get
				' Read on each call.
				Return CType(Getter("CommitteeMembershipsAll"), CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
			End Get
		End Property

		''' <summary>
		''' BillToTransactions and ShipToTransactions share a type and differ only in the key passed
		''' to Getter.
		''' </summary>
		Public Overridable ReadOnly Property BillToTransactions As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.CustomerInfo.ICustomer.BillToTransactions
			Get
				' Returns whatever sits under the BillToTransactions key.
				Return CType(Getter("BillToTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
			End Get
		End Property

		''' <summary>
		''' Same type as BillToTransactions.
		''' </summary>
		Public Overridable ReadOnly Property ShipToTransactions As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.CustomerInfo.ICustomer.ShipToTransactions
			Get
				' Reads only the ShipToTransactions key.
				Return CType(Getter("ShipToTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
			End Get
		End Property

		''' <summary>
		''' BillToOrders and ShipToOrders share a type and are distinguished only by their key.
		''' </summary>
		Public Overridable ReadOnly Property BillToOrders As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.CustomerInfo.ICustomer.BillToOrders
			Get
				' Returns whatever sits under the BillToOrders key; OrdersWithBalances is a third
				' key of the same type.
				Return CType(Getter("BillToOrders"), CALNENIX.API.OrderInfo.IOrderMasters)
			End Get
		End Property

		''' <summary>
		''' Same type as BillToOrders.
		''' </summary>
		Public Overridable ReadOnly Property ShipToOrders As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.CustomerInfo.ICustomer.ShipToOrders
			Get
				' Reads only the ShipToOrders key.
				Return CType(Getter("ShipToOrders"), CALNENIX.API.OrderInfo.IOrderMasters)
			End Get
		End Property

		''' <summary>
		''' Settable directly, since ComputeLastFirstName throws here.
		''' </summary>
		Public Overridable Property LastFirstName As String Implements CALNENIX.API.CustomerInfo.ICustomer.LastFirstName
			Get
				' Returns the stored value, which can differ from the current FirstName and
				' LastName.
				Return CType(Getter("LastFirstName"), String)
			End Get
			Set(ByVal Value As String)
				' Written as given; seventy-second ordering name.
				Setter("LastFirstName", Value)
			End Set
		End Property

		''' <summary>
		''' Seventy-third ordering name; TranscriptStateCode further down is a plain string.
		''' </summary>
		Public Overridable Property TranscriptCountryCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.TranscriptCountryCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("TranscriptCountryCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored without a list check.
				Setter("TranscriptCountryCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the TranscriptCountryCode key.
		''' </summary>
		Public Property TranscriptCountryCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.TranscriptCountryCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("TranscriptCountryCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Needs a non-Nothing TranscriptCountryCode to reach List; otherwise
				' NullReferenceException is thrown and nothing is stored.
				Me.TranscriptCountryCode = Me.TranscriptCountryCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' A Long, 0 when missing; OriginalCustomerAddressTypeCode is written separately.
		''' </summary>
		Public Overridable Property OriginalCustomerAddressId As Long Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalCustomerAddressId
			Get
				' A stored Integer widens to Long; Nothing gives 0.
				Return CType(Getter("OriginalCustomerAddressId"), Long)
			End Get
			Set(ByVal Value As Long)
				' Any Long is written; no address with that ID is checked for.
				Setter("OriginalCustomerAddressId", Value)
			End Set
		End Property

		''' <summary>
		''' Seventy-fifth ordering name.
		''' </summary>
		Public Overridable Property OriginalCustomerAddressTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalCustomerAddressTypeCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("OriginalCustomerAddressTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("OriginalCustomerAddressTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the OriginalCustomerAddressTypeCode key.
		''' </summary>
		Public Property OriginalCustomerAddressTypeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalCustomerAddressTypeCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("OriginalCustomerAddressTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Looks Value up through the type code held now and writes the result back through
				' the Overridable code property.
				Me.OriginalCustomerAddressTypeCode = Me.OriginalCustomerAddressTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Stored apart from SegmentRuleCode and the qualifiers; no rule ties them together here.
		''' </summary>
		Public Overridable Property WebSegmentCreationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.WebSegmentCreationFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("WebSegmentCreationFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("WebSegmentCreationFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Seventy-seventh ordering name; CusTypeSegmentRuleCode in the region below is a separate
		''' field.
		''' </summary>
		Public Overridable Property SegmentRuleCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentRuleCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("SegmentRuleCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("SegmentRuleCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the SegmentRuleCode key.
		''' </summary>
		Public Property SegmentRuleCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentRuleCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("SegmentRuleCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Reads SegmentRuleCode, looks Value up through its List, and assigns the
				' converted result back.
				Me.SegmentRuleCode = Me.SegmentRuleCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' SegmentQualifier1 and SegmentQualifier2 are free strings with no check against
		''' SegmentRuleCode.
		''' </summary>
		Public Overridable Property SegmentQualifier1 As String Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentQualifier1
			Get
				' Returns Nothing when unset.
				Return CType(Getter("SegmentQualifier1"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("SegmentQualifier1", Value)
			End Set
		End Property

		''' <summary>
		''' Seventy-ninth ordering name, the last before the unmapped region.
		''' </summary>
		Public Overridable Property SegmentQualifier2 As String Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentQualifier2
			Get
				' Returns Nothing when unset.
				Return CType(Getter("SegmentQualifier2"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("SegmentQualifier2", Value)
			End Set
		End Property

		''' <summary>
		''' A single object, not a collection; AdvertisingAgencyCustomers further down is the
		''' collection under a different key.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingAgencyCustomer As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingAgencyCustomer
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("AdvertisingAgencyCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
			End Get
		End Property

		''' <summary>
		''' Read-only collection; AdvertisingContractsMediaView is a separate view key.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingContracts As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingContracts
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingContracts"), CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
			End Get
		End Property

		''' <summary>
		''' A single object; AdvertiserFlag is not derived from it here.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingCustomer As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingCustomer
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("AdvertisingCustomer"), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingCustomerCompetitorAds As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingCustomerCompetitorAds
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingCustomerCompetitorAds"), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds)
			End Get
		End Property

		''' <summary>
		''' Read-only list reference.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingMediaList As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingMediaList
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingMediaList"), CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property SegmentControls As CALNENIX.API.CustomerInfo.ICustomerSegmentControls Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentControls
			Get
				' Read on each call.
				Return CType(Getter("SegmentControls"), CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
			End Get
		End Property

		''' <summary>
		''' SegmentMembers, SegmentMemberViewList and the two OrgUnit segment properties are four
		''' keys; none is filtered from another here.
		''' </summary>
		Public Overridable ReadOnly Property SegmentMembers As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentMembers
			Get
				' Read on each call.
				Return CType(Getter("SegmentMembers"), CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property MeetingProductLocations As CALNENIX.API.MeetingInfo.IMeetingProductLocations Implements CALNENIX.API.CustomerInfo.ICustomer.MeetingProductLocations
			Get
				' Read on each call.
				Return CType(Getter("MeetingProductLocations"), CALNENIX.API.MeetingInfo.IMeetingProductLocations)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property OrderSalesRepCustomers As CALNENIX.API.OrderInfo.IOrderSalesRepCustomers Implements CALNENIX.API.CustomerInfo.ICustomer.OrderSalesRepCustomers
			Get
				' Read on each call.
				Return CType(Getter("OrderSalesRepCustomers"), CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
			End Get
		End Property

		''' <summary>
		''' Read-only collection reference.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAddressDetailStructures As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAddressDetailStructures
			Get
				' Read on each call.
				Return CType(Getter("CustomerAddressDetailStructures"), CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures)
			End Get
		End Property

#Region "UNMAPPED FIELDS"

		''' <summary>
		''' From here to the end of the region, most members keep their value in a Friend field
		''' instead of going through Getter and Setter. Any code in the same assembly can write
		''' these fields directly, so the ReadOnly properties here are read-only only to callers
		''' outside it. This string field starts as an empty string, so reads before any assignment
		''' return "" rather than Nothing; assigning Nothing is still accepted.
		''' </summary>
		Friend _DisplayVIPCommitteePriority As String = String.Empty
		''' <summary>
		''' A String held apart from the Integer VipCommitteePriority. Setting either one does not
		''' change the other.
		''' </summary>
		Public Overridable Property DisplayVIPCommitteePriority As String Implements CALNENIX.API.CustomerInfo.ICustomer.DisplayVIPCommitteePriority
			Get
				' Does not go through Getter, so a DataRow passed to a constructor has no effect
				' on this value.
				Return _DisplayVIPCommitteePriority
			End Get
			Set(ByVal value As String)
				' Accepts Nothing, after which the getter returns Nothing rather than "".
				_DisplayVIPCommitteePriority = value
			End Set
		End Property

		''' <summary>
		''' A stored flag only. The IsDuplicateMatchCheckComplete method further down is a different
		''' member, and it throws here, so nothing in this class sets this flag.
		''' </summary>
		Friend _IsDuplicateMatchCheckCompleteFlag As Boolean
		''' <summary>
		''' Overridable; a derived override may ignore the Friend field, so assembly code writing
		''' the field would then see no effect through the property.
		''' </summary>
		Public Overridable Property IsDuplicateMatchCheckCompleteFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsDuplicateMatchCheckCompleteFlag
			Get
				' Returns False until assigned.
				Return _IsDuplicateMatchCheckCompleteFlag
			End Get
			Set(ByVal value As Boolean)
				' The value is held only in the field.
				_IsDuplicateMatchCheckCompleteFlag = value
			End Set
		End Property

		''' <summary>
		''' Stored only; nothing in this class reads SkipSave.
		''' </summary>
		Friend _SkipSave As Boolean
		''' <summary>
		''' Publicly settable, unlike most fields in this region.
		''' </summary>
		Public Overridable Property SkipSave As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.SkipSave
			Get
				' False by default.
				Return _SkipSave
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field; no save logic in this class reads it.
				_SkipSave = value
			End Set
		End Property

		''' <summary>
		''' A Long field that defaults to 0 until set. It is not linked to OriginalCustomerAddressId
		''' or to any address collection in this class.
		''' </summary>
		Friend _PrimaryAddressIDForNewSubCustomer As Long
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property PrimaryAddressIDForNewSubCustomer As Long Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryAddressIDForNewSubCustomer
			Get
				' Returns 0 until assigned.
				Return _PrimaryAddressIDForNewSubCustomer
			End Get
			Set(ByVal value As Long)
				' Any Long is accepted without a lookup.
				_PrimaryAddressIDForNewSubCustomer = value
			End Set
		End Property

		''' <summary>
		''' Stored only; setting it does not touch CustomerStatusCode or any sub-customer in this
		''' class.
		''' </summary>
		Friend _UpdateSubCustomerStatusCodeFlag As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property UpdateSubCustomerStatusCodeFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.UpdateSubCustomerStatusCodeFlag
			Get
				' False by default.
				Return _UpdateSubCustomerStatusCodeFlag
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_UpdateSubCustomerStatusCodeFlag = value
			End Set
		End Property

		''' <summary>
		''' A separate field from Communications, which reads through Getter. Assigning one does not
		''' affect the other.
		''' </summary>
		Friend _CommunicationsCorporate As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only to outside callers; only code in the same assembly can set the field.
		''' </summary>
		Public Overridable ReadOnly Property CommunicationsCorporate As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.CommunicationsCorporate
			Get
				' Returns Nothing until the field is assigned.
				Return _CommunicationsCorporate
			End Get
		End Property

		''' <summary>
		''' This is a mapped field despite sitting in this region: it goes through Getter and Setter
		''' and is named in PropertyDescriptors. It is a plain String with no code-object pair, and
		''' PreferredCommMethodCodeList and PreferredCommMethodCodeGroup are separate fields not
		''' derived from it here.
		''' </summary>
		Public Overridable Property PreferredCommMethodCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.PreferredCommMethodCode
			Get
				' Eightieth ordering name; like the other mapped properties here, the array
				' follows their order of declaration.
				Return CType(Getter("PreferredCommMethodCode"), String)
			End Get
			Set(ByVal value As String)
				' Written without changing PreferredCommMethodCodeList or
				' PreferredCommMethodCodeGroup.
				Setter("PreferredCommMethodCode", value)
			End Set
		End Property

		''' <summary>
		''' Holds a reference to another ICustomer, set by code in the same assembly.
		''' BillPrimaryEmployerFlag is stored separately and not checked against it.
		''' </summary>
		Friend _PrimaryEmployer As CALNENIX.API.CustomerInfo.ICustomer
		''' <summary>
		''' Read-only from outside; MatchingGiftPlanPrimaryEmployer further down is another
		''' ICustomer field and is not kept equal to this one.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryEmployer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryEmployer
			Get
				' Returns Nothing until assigned.
				Return _PrimaryEmployer
			End Get
		End Property

		''' <summary>
		''' Defaults to False until code in the same assembly sets it. It is not derived here from
		''' MembershipsCurrent or any membership list.
		''' </summary>
		Friend _IsMemberFlag As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsMemberFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsMemberFlag
			Get
				' Returns False until assigned.
				Return _IsMemberFlag
			End Get
		End Property

		''' <summary>
		''' An Integer field that reads as 0 until assigned.
		''' </summary>
		Friend _ConstantPrioritySeq As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantPrioritySeq As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantPrioritySeq
			Get
				' Returns 0 until assigned.
				Return _ConstantPrioritySeq
			End Get
		End Property

		''' <summary>
		''' Same type as MembershipsCurrent, held in its own field.
		''' </summary>
		Friend _MembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipsWithRenewalRequests
			Get
				' Returns Nothing until assigned.
				Return _MembershipsWithRenewalRequests
			End Get
		End Property

		''' <summary>
		''' Not derived from MembershipsCurrent here.
		''' </summary>
		Friend _MembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipsRecentlyExpired
			Get
				' Returns Nothing until assigned.
				Return _MembershipsRecentlyExpired
			End Get
		End Property

		''' <summary>
		''' Same type as RecentOrders, held in a separate field.
		''' </summary>
		Friend _OrdersPlacedRecently As CALNENIX.API.OrderInfo.IOrderHistoryViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property OrdersPlacedRecently As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.OrdersPlacedRecently
			Get
				' Returns Nothing until assigned.
				Return _OrdersPlacedRecently
			End Get
		End Property

		''' <summary>
		''' Kept apart from ActiveOrderBalance and the order-history totals; none of them is
		''' computed from the others in this class.
		''' </summary>
		Friend _OrderCurrentBalance As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property OrderCurrentBalance As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.OrderCurrentBalance
			Get
				' Returns 0 until assigned.
				Return _OrderCurrentBalance
			End Get
		End Property

		''' <summary>
		''' Exposed as IEnumerable, so callers get no Count or indexer. If the assigned value is a
		''' deferred query, each enumeration runs it again.
		''' </summary>
		Friend _ParentActivities As IEnumerable(Of CALNENIX.API.CustomerInfo.ICustomerActivity)
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ParentActivities As IEnumerable(Of CALNENIX.API.CustomerInfo.ICustomerActivity) Implements CALNENIX.API.CustomerInfo.ICustomer.ParentActivities
			Get
				' Returns Nothing until assigned, so iterating it without a check throws
				' NullReferenceException.
				Return _ParentActivities
			End Get
		End Property

		''' <summary>
		''' Read through Getter even though it sits in the unmapped region.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingSolicitors As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingSolicitors
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingSolicitors"), CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors)
			End Get
		End Property

		''' <summary>
		''' Read through Getter despite the region name.
		''' </summary>
		Public Overridable ReadOnly Property Transcripts As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts Implements CALNENIX.API.CustomerInfo.ICustomer.Transcripts
			Get
				' Read on each call.
				Return CType(Getter("Transcripts"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			End Get
		End Property

		''' <summary>
		''' Read through Getter despite the region name.
		''' </summary>
		Public Overridable ReadOnly Property ProductRelationships As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList Implements CALNENIX.API.CustomerInfo.ICustomer.ProductRelationships
			Get
				' Read on each call.
				Return CType(Getter("ProductRelationships"), CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList)
			End Get
		End Property

		''' <summary>
		''' A separate field from ParentCompany and BillToCustomer; each is assigned on its own.
		''' </summary>
		Friend _ParentCustomer As CALNENIX.API.CustomerInfo.ICustomer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ParentCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.ParentCustomer
			Get
				' Returns Nothing until assigned.
				Return _ParentCustomer
			End Get
		End Property

		''' <summary>
		''' Separate from PrimaryAddress, which reads through Getter, and from
		''' DefaultShippingAddress. This class does not fall back from one to another.
		''' </summary>
		Friend _DefaultBillingAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DefaultBillingAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.DefaultBillingAddress
			Get
				' Returns Nothing until assigned; there is no fallback to PrimaryAddress.
				Return _DefaultBillingAddress
			End Get
		End Property

		''' <summary>
		''' Separate from DefaultBillingAddress.
		''' </summary>
		Friend _DefaultShippingAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DefaultShippingAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.DefaultShippingAddress
			Get
				' Returns Nothing until assigned.
				Return _DefaultShippingAddress
			End Get
		End Property


		''' <summary>
		''' One of several membership lists held in separate fields: current, organization level,
		''' organization-unit level and the All* lists further down. None is filtered from another
		''' here.
		''' </summary>
		Friend _MembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipsCurrent
			Get
				' Returns Nothing until assigned.
				Return _MembershipsCurrent
			End Get
		End Property

		''' <summary>
		''' Organization-level list in its own field.
		''' </summary>
		Friend _MembershipSummaryAtOrganizationLevel As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipSummaryAtOrganizationLevel As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipSummaryAtOrganizationLevel
			Get
				' Returns Nothing until assigned.
				Return _MembershipSummaryAtOrganizationLevel
			End Get
		End Property

		''' <summary>
		''' Organization-unit-level list in its own field.
		''' </summary>
		Friend _MembershipSummaryAtOrganizationUnitLevel As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipSummaryAtOrganizationUnitLevel As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipSummaryAtOrganizationUnitLevel
			Get
				' Returns Nothing until assigned.
				Return _MembershipSummaryAtOrganizationUnitLevel
			End Get
		End Property


		''' <summary>
		''' The current, past and future committee lists are three independent fields.
		''' CommitteeMembershipsAll, by contrast, reads through Getter.
		''' </summary>
		Friend _CommitteeMembershipsCurrent As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembershipsCurrent As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembershipsCurrent
			Get
				' Returns Nothing until assigned.
				Return _CommitteeMembershipsCurrent
			End Get
		End Property

		''' <summary>
		''' Held apart from the current list.
		''' </summary>
		Friend _CommitteeMembershipsPast As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembershipsPast As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembershipsPast
			Get
				' Returns Nothing until assigned.
				Return _CommitteeMembershipsPast
			End Get
		End Property

		''' <summary>
		''' Held apart from the current and past lists.
		''' </summary>
		Friend _CommitteeMembershipsFuture As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembershipsFuture As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembershipsFuture
			Get
				' Returns Nothing until assigned.
				Return _CommitteeMembershipsFuture
			End Get
		End Property

		''' <summary>
		''' Read through Getter despite the region name.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingContractsMediaView As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingContractsMediaView
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingContractsMediaView"), CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaViewList)
			End Get
		End Property

		''' <summary>
		''' The three registration totals are filled independently; this class derives none of them
		''' from the others.
		''' </summary>
		Friend _TotalRegistrationForRegisteringEvent As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalRegistrationForRegisteringEvent As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalRegistrationForRegisteringEvent
			Get
				' Returns 0 until assigned.
				Return _TotalRegistrationForRegisteringEvent
			End Get
		End Property

		''' <summary>
		''' Not computed from the total above.
		''' </summary>
		Friend _TotalAssignedRegistrationForRegisteringEvent As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalAssignedRegistrationForRegisteringEvent As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalAssignedRegistrationForRegisteringEvent
			Get
				' Returns 0 until assigned.
				Return _TotalAssignedRegistrationForRegisteringEvent
			End Get
		End Property

		''' <summary>
		''' Not computed as total minus assigned here; for example 10 total and 4 assigned do not
		''' make this 6 unless assembly code sets it.
		''' </summary>
		Friend _TotalUnAssignedRegistrationForRegisteringEvent As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalUnAssignedRegistrationForRegisteringEvent As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalUnAssignedRegistrationForRegisteringEvent
			Get
				' Returns 0 until assigned.
				Return _TotalUnAssignedRegistrationForRegisteringEvent
			End Get
		End Property

		''' <summary>
		''' Eighty-first ordering name, mapped though it sits in this region.
		''' </summary>
		Public Overridable Property SegmentDescription As String Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentDescription
			Get
				' Returns Nothing when unset.
				Return CType(Getter("SegmentDescription"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("SegmentDescription", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SegmentMemberViewList As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomer.SegmentMemberViewList
			Get
				' Read on each call.
				Return CType(Getter("SegmentMemberViewList"), CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			End Get
		End Property

		''' <summary>
		''' Coupons and UtilizedCoupons share a type and differ only in their key.
		''' </summary>
		Public Overridable ReadOnly Property Coupons As CALNENIX.API.CustomerInfo.ICustomerCoupons Implements CALNENIX.API.CustomerInfo.ICustomer.Coupons
			Get
				' Read on each call.
				Return CType(Getter("Coupons"), CALNENIX.API.CustomerInfo.ICustomerCoupons)
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _Committee As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property Committee As String Implements CALNENIX.API.CustomerInfo.ICustomer.Committee
			Get
				' Returns "" until assigned.
				Return _Committee
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _CommitteePosition As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CommitteePosition As String Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteePosition
			Get
				' Returns "" until assigned.
				Return _CommitteePosition
			End Get
		End Property

		''' <summary>
		''' A Date field that reads as Date.MinValue until assigned.
		''' </summary>
		Friend _MemberSinceDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MemberSinceDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.MemberSinceDate
			Get
				' Returns Date.MinValue until assigned.
				Return _MemberSinceDate
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _MemberOfAssociation As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MemberOfAssociation As String Implements CALNENIX.API.CustomerInfo.ICustomer.MemberOfAssociation
			Get
				' Returns "" until assigned.
				Return _MemberOfAssociation
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _Membership As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property Membership As String Implements CALNENIX.API.CustomerInfo.ICustomer.Membership
			Get
				' Returns "" until assigned.
				Return _Membership
			End Get
		End Property

		''' <summary>
		''' Date field held apart from LastRecentMembershipExpirationDate.
		''' </summary>
		Friend _MembershipExpirationDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipExpirationDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipExpirationDate
			Get
				' Returns Date.MinValue until assigned.
				Return _MembershipExpirationDate
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _MembershipStatus As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MembershipStatus As String Implements CALNENIX.API.CustomerInfo.ICustomer.MembershipStatus
			Get
				' Returns "" until assigned.
				Return _MembershipStatus
			End Get
		End Property

		''' <summary>
		''' An ICode-backed field, even though its name has no Code suffix. It is named in
		''' PropertyDescriptors, and NamePrefixString reads and writes the same stored value.
		''' </summary>
		Public Overridable Property NamePrefix As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.NamePrefix
			Get
				' Eighty-second ordering name.
				Return CType(Getter("NamePrefix"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("NamePrefix", Value)
			End Set
		End Property

		''' <summary>
		''' Not Overridable; NamePrefix is the member to override.
		''' </summary>
		Public Property NamePrefixString As String Implements CALNENIX.API.CustomerInfo.ICustomer.NamePrefixString
			Get
				' Reads the NamePrefix key with True as the second argument.
				Return CType(Getter("NamePrefix", True), String)
			End Get
			Set(ByVal Value As String)
				' Same pattern as CustomerClassCodeString. The write goes through NamePrefix, so
				' an override of NamePrefix sees it.
				Me.NamePrefix = Me.NamePrefix.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Same shape as NamePrefix: typed ICode with a String companion right below.
		''' </summary>
		Public Overridable Property NameSuffix As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.NameSuffix
			Get
				' Eighty-third ordering name.
				Return CType(Getter("NameSuffix"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("NameSuffix", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the NameSuffix key.
		''' </summary>
		Public Property NameSuffixString As String Implements CALNENIX.API.CustomerInfo.ICustomer.NameSuffixString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("NameSuffix", True), String)
			End Get
			Set(ByVal Value As String)
				' A Nothing NameSuffix makes the List call throw before anything is stored.
				Me.NameSuffix = Me.NameSuffix.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeStructureMasters As CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeStructureMasters
			Get
				' Read on each call; EnforceCommitteeStructureFlag does not change it here.
				Return CType(Getter("CommitteeStructureMasters"), CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
			End Get
		End Property

		''' <summary>
		''' IsCustomerACommittee, IsCustomerACompany, IsCustomerASubgroup and IsCustomerAnIndividual
		''' are separate flags. This class does not keep them mutually exclusive or derive them from
		''' RecordType.
		''' </summary>
		Friend _IsCustomerACommittee As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsCustomerACommittee As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerACommittee
			Get
				' Returns False until assigned.
				Return _IsCustomerACommittee
			End Get
		End Property

		''' <summary>
		''' A settable plain field. It is not derived from CustomerStatusCode here, so the two can
		''' disagree.
		''' </summary>
		Friend _IsCustomerActive As Boolean
		''' <summary>
		''' Publicly settable, unlike the IsCustomerA flags.
		''' </summary>
		Public Overridable Property IsCustomerActive As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerActive
			Get
				' Returns False until assigned.
				Return _IsCustomerActive
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_IsCustomerActive = value
			End Set
		End Property

		''' <summary>
		''' Together with PrimaryContactSubCustomerId this names the contact. The two are written
		''' separately and nothing here keeps them in step.
		''' </summary>
		Public Overridable Property PrimaryContactMasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryContactMasterCustomerId
			Get
				' Eighty-fourth ordering name.
				Return CType(Getter("PrimaryContactMasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				' Written without updating DisplayPrimaryContactId.
				Setter("PrimaryContactMasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Eighty-fifth ordering name.
		''' </summary>
		Public Overridable Property PrimaryContactSubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryContactSubCustomerId
			Get
				' Nothing reads as 0.
				Return CType(Getter("PrimaryContactSubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Any Integer is accepted.
				Setter("PrimaryContactSubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Eighty-sixth ordering name.
		''' </summary>
		Public Overridable Property ShortNameCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.ShortNameCode
			Get
				' Returns Nothing when unset.
				Return CType(Getter("ShortNameCode"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("ShortNameCode", Value)
			End Set
		End Property

		''' <summary>
		''' Eighty-seventh ordering name.
		''' </summary>
		Public Overridable Property OfficialCommitteeFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.OfficialCommitteeFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("OfficialCommitteeFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without touching IsCustomerACommittee.
				Setter("OfficialCommitteeFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Read under its own key. This class does not reload it when
		''' PrimaryContactMasterCustomerId or PrimaryContactSubCustomerId changes.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryContactCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryContactCustomer
			Get
				Return CType(Getter("PrimaryContactCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeNominations As CALNENIX.API.CommitteeInfo.ICommitteeNominations Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeNominations
			Get
				' Read on each call.
				Return CType(Getter("CommitteeNominations"), CALNENIX.API.CommitteeInfo.ICommitteeNominations)
			End Get
		End Property

		''' <summary>
		''' Separate key from CommitteeNominations.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeNominationViewList As CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeNominationViewList
			Get
				' Read on each call.
				Return CType(Getter("CommitteeNominationViewList"), CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList)
			End Get
		End Property

		''' <summary>
		''' CommitteeMembers and CommitteeMemberships share ICommitteeMembers under different keys.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembers As CALNENIX.API.CommitteeInfo.ICommitteeMembers Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembers
			Get
				' Read on each call.
				Return CType(Getter("CommitteeMembers"), CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			End Get
		End Property

		''' <summary>
		''' Separate flag, False until assigned.
		''' </summary>
		Friend _IsCustomerACompany As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsCustomerACompany As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerACompany
			Get
				' Returns False until assigned.
				Return _IsCustomerACompany
			End Get
		End Property

		''' <summary>
		''' Separate flag, False until assigned.
		''' </summary>
		Friend _IsCustomerASubgroup As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsCustomerASubgroup As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerASubgroup
			Get
				' Returns False until assigned.
				Return _IsCustomerASubgroup
			End Get
		End Property

		''' <summary>
		''' Separate flag, False until assigned.
		''' </summary>
		Friend _IsCustomerAnIndividual As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsCustomerAnIndividual As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerAnIndividual
			Get
				' Returns False until assigned.
				Return _IsCustomerAnIndividual
			End Get
		End Property

		''' <summary>
		''' Same type as Coupons, different key.
		''' </summary>
		Public Overridable ReadOnly Property UtilizedCoupons As CALNENIX.API.CustomerInfo.ICustomerCoupons Implements CALNENIX.API.CustomerInfo.ICustomer.UtilizedCoupons
			Get
				' Read on each call.
				Return CType(Getter("UtilizedCoupons"), CALNENIX.API.CustomerInfo.ICustomerCoupons)
			End Get
		End Property

		''' <summary>
		''' The ConstantCommType* strings are empty until code in the same assembly assigns them.
		''' Nothing in this class fills them.
		''' </summary>
		Friend _ConstantCommTypePhone As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantCommTypePhone As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantCommTypePhone
			Get
				' Returns "" until assigned.
				Return _ConstantCommTypePhone
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ConstantCommTypeFax As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantCommTypeFax As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantCommTypeFax
			Get
				' Returns "" until assigned.
				Return _ConstantCommTypeFax
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ConstantCommTypeEmail As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantCommTypeEmail As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantCommTypeEmail
			Get
				' Returns "" until assigned.
				Return _ConstantCommTypeEmail
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ConstantCommTypeWeb As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantCommTypeWeb As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantCommTypeWeb
			Get
				' Returns "" until assigned.
				Return _ConstantCommTypeWeb
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ConstantCommTypeMobile As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantCommTypeMobile As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantCommTypeMobile
			Get
				' Returns "" until assigned.
				Return _ConstantCommTypeMobile
			End Get
		End Property


		''' <summary>
		''' Separate from Communications and from the other communication subsets below; no
		''' filtering between them happens in this class.
		''' </summary>
		Friend _NonPrimaryCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property NonPrimaryCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.NonPrimaryCommunicationRecords
			Get
				' Returns Nothing until assigned.
				Return _NonPrimaryCommunicationRecords
			End Get
		End Property

		''' <summary>
		''' The active, proforma and overall sub-group counts are independent Integer fields, each 0
		''' until assigned.
		''' </summary>
		Friend _TotalSubGroupCurrentActiveMemberCount As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalSubGroupCurrentActiveMemberCount As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalSubGroupCurrentActiveMemberCount
			Get
				' Returns 0 until assigned.
				Return _TotalSubGroupCurrentActiveMemberCount
			End Get
		End Property

		''' <summary>
		''' Not derived from the active count.
		''' </summary>
		Friend _TotalSubGroupProformaMemberCount As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalSubGroupProformaMemberCount As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalSubGroupProformaMemberCount
			Get
				' Returns 0 until assigned.
				Return _TotalSubGroupProformaMemberCount
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SubGroupMembershipProducts As CALNENIX.API.MembershipInfo.IMembershipProducts Implements CALNENIX.API.CustomerInfo.ICustomer.SubGroupMembershipProducts
			Get
				' Read on each call.
				Return CType(Getter("SubGroupMembershipProducts"), CALNENIX.API.MembershipInfo.IMembershipProducts)
			End Get
		End Property

		''' <summary>
		''' Typed as the ICustomers collection, so it holds other customer objects.
		''' </summary>
		Public Overridable ReadOnly Property SubCustomerList As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.CustomerInfo.ICustomer.SubCustomerList
			Get
				' Read on each call.
				Return CType(Getter("SubCustomerList"), CALNENIX.API.CustomerInfo.ICustomers)
			End Get
		End Property

		''' <summary>
		''' One of several field-held ICustomerActivities lists.
		''' </summary>
		Friend _ActivitiesContactTracking As CALNENIX.API.CustomerInfo.ICustomerActivities
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ActivitiesContactTracking As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.ActivitiesContactTracking
			Get
				' Returns Nothing until assigned.
				Return _ActivitiesContactTracking
			End Get
		End Property

		''' <summary>
		''' Another field-held ICustomerActivities list.
		''' </summary>
		Friend _NonMRMActivities As CALNENIX.API.CustomerInfo.ICustomerActivities
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property NonMRMActivities As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.NonMRMActivities
			Get
				' Returns Nothing until assigned.
				Return _NonMRMActivities
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SubscriptionIssuesFulfillment As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments Implements CALNENIX.API.CustomerInfo.ICustomer.SubscriptionIssuesFulfillment
			Get
				' Read on each call.
				Return CType(Getter("SubscriptionIssuesFulfillment"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
			End Get
		End Property

		''' <summary>
		''' Field-held analysis list.
		''' </summary>
		Friend _OrderTransactionAnalysisList As CALNENIX.API.Core.IOrderTransactionAnalysisList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property OrderTransactionAnalysisList As CALNENIX.API.Core.IOrderTransactionAnalysisList Implements CALNENIX.API.CustomerInfo.ICustomer.OrderTransactionAnalysisList
			Get
				' Returns Nothing until assigned.
				Return _OrderTransactionAnalysisList
			End Get
		End Property

		''' <summary>
		''' Same type as ARReceipts, under its own key.
		''' </summary>
		Public Overridable ReadOnly Property OrderTransactionAnalysisReceipts As CALNENIX.API.AccountingInfo.IARReceipts Implements CALNENIX.API.CustomerInfo.ICustomer.OrderTransactionAnalysisReceipts
			Get
				' Read on each call.
				Return CType(Getter("OrderTransactionAnalysisReceipts"), CALNENIX.API.AccountingInfo.IARReceipts)
			End Get
		End Property

		''' <summary>
		''' Same type as BillToOrders and ShipToOrders.
		''' </summary>
		Public Overridable ReadOnly Property OrdersWithBalances As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.CustomerInfo.ICustomer.OrdersWithBalances
			Get
				' Read on each call.
				Return CType(Getter("OrdersWithBalances"), CALNENIX.API.OrderInfo.IOrderMasters)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property ARUnappliedReceipts As CALNENIX.API.AccountingInfo.IARUnappliedReceiptViewList Implements CALNENIX.API.CustomerInfo.ICustomer.ARUnappliedReceipts
			Get
				' Read on each call.
				Return CType(Getter("ARUnappliedReceipts"), CALNENIX.API.AccountingInfo.IARUnappliedReceiptViewList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property ARRefunds As CALNENIX.API.AccountingInfo.IARRefundInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.ARRefunds
			Get
				' Read on each call.
				Return CType(Getter("ARRefunds"), CALNENIX.API.AccountingInfo.IARRefundInfoViewList)
			End Get
		End Property

		''' <summary>
		''' A separate flag from IsMemberFlag, IsAnAssociateMember and
		''' CustomerQualifiesForMemberBenefit; none is derived from another here.
		''' </summary>
		Friend _CanPurchaseMemberProducts As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CanPurchaseMemberProducts As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CanPurchaseMemberProducts
			Get
				' Returns False until assigned.
				Return _CanPurchaseMemberProducts
			End Get
		End Property

		''' <summary>
		''' Date.MinValue until assigned. IsLastMembershipNotExpired is a separate flag and is not
		''' computed from this date here.
		''' </summary>
		Friend _LastRecentMembershipExpirationDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastRecentMembershipExpirationDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.LastRecentMembershipExpirationDate
			Get
				' Returns Date.MinValue until assigned.
				Return _LastRecentMembershipExpirationDate
			End Get
		End Property

		''' <summary>
		''' Read through Getter; separate from Addresses and AddressDetails.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAddressView As CALNENIX.API.CustomerInfo.ICustomerAddressViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAddressView
			Get
				' Read on each call.
				Return CType(Getter("CustomerAddressView"), CALNENIX.API.CustomerInfo.ICustomerAddressViewList)
			End Get
		End Property

		''' <summary>
		''' Field-held activity list.
		''' </summary>
		Friend _ActivitiesWithFollowupContactTracking As CALNENIX.API.CustomerInfo.ICustomerActivities
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ActivitiesWithFollowupContactTracking As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.ActivitiesWithFollowupContactTracking
			Get
				' Returns Nothing until assigned.
				Return _ActivitiesWithFollowupContactTracking
			End Get
		End Property

		''' <summary>
		''' A field-held ICustomer, set apart from BillToOrders and BillToTransactions, which read
		''' through Getter.
		''' </summary>
		Friend _BillToCustomer As CALNENIX.API.CustomerInfo.ICustomer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property BillToCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.BillToCustomer
			Get
				' Returns Nothing until assigned.
				Return _BillToCustomer
			End Get
		End Property


		''' <summary>
		''' Read through Getter; OrdersPlacedRecently and RecentOrders are fields of the same type.
		''' </summary>
		Public Overridable ReadOnly Property ShipToOrderDetailsHistory As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.ShipToOrderDetailsHistory
			Get
				' Read on each call.
				Return CType(Getter("ShipToOrderDetailsHistory"), CALNENIX.API.OrderInfo.IOrderHistoryViewList)
			End Get
		End Property

		''' <summary>
		''' Same type as CommitteeMembers under another key.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMemberships As CALNENIX.API.CommitteeInfo.ICommitteeMembers Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMemberships
			Get
				' Read on each call.
				Return CType(Getter("CommitteeMemberships"), CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			End Get
		End Property

		''' <summary>
		''' A plain string, unlike TranscriptCountryCode, which is an ICode.
		''' </summary>
		Public Overridable Property TranscriptStateCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.TranscriptStateCode
			Get
				' Eighty-eighth ordering name; returns Nothing when unset.
				Return CType(Getter("TranscriptStateCode"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("TranscriptStateCode", Value)
			End Set
		End Property

		''' <summary>
		''' Settable directly. GetSubscriptionFulfillmentOrder, which takes an order number, throws
		''' in this class and so never fills it here.
		''' </summary>
		Friend _SubscriptionFulfillmentOrder As CALNENIX.API.OrderInfo.IOrderMasters
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SubscriptionFulfillmentOrder As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.CustomerInfo.ICustomer.SubscriptionFulfillmentOrder
			Get
				' Returns Nothing until assigned.
				Return _SubscriptionFulfillmentOrder
			End Get
			Set(ByVal value As CALNENIX.API.OrderInfo.IOrderMasters)
				' Held only in the field.
				_SubscriptionFulfillmentOrder = value
			End Set
		End Property

		''' <summary>
		''' Mapped; it is not linked to WebSegmentCreationFlag here.
		''' </summary>
		Public Overridable Property CanCreateSegmentsFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CanCreateSegmentsFlag
			Get
				' Eighty-ninth ordering name; an unset key reads as False.
				Return CType(Getter("CanCreateSegmentsFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("CanCreateSegmentsFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property NonOrgUnitCustomerSegmentMembers As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList Implements CALNENIX.API.CustomerInfo.ICustomer.NonOrgUnitCustomerSegmentMembers
			Get
				' Read on each call.
				Return CType(Getter("NonOrgUnitCustomerSegmentMembers"), CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			End Get
		End Property

		''' <summary>
		''' Typed ICustomerSegmentMembers, not the view list used by
		''' NonOrgUnitCustomerSegmentMembers.
		''' </summary>
		Public Overridable ReadOnly Property OrgUnitCustomerSegmentMembers As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers Implements CALNENIX.API.CustomerInfo.ICustomer.OrgUnitCustomerSegmentMembers
			Get
				' Read on each call.
				Return CType(Getter("OrgUnitCustomerSegmentMembers"), CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			End Get
		End Property

		''' <summary>
		''' Settable and independent of PreferredCommMethodCode. Assigning a new list does not
		''' change the stored code.
		''' </summary>
		Friend _PreferredCommMethodCodeList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property PreferredCommMethodCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.PreferredCommMethodCodeList
			Get
				' Returns Nothing until assigned.
				Return _PreferredCommMethodCodeList
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICodeList)
				' Held only in the field.
				_PreferredCommMethodCodeList = value
			End Set
		End Property

		''' <summary>
		''' Ninetieth ordering name; IncludeInWebMobileDirectoryFlag is a separate key.
		''' </summary>
		Public Overridable Property IncludeInDirectoryFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IncludeInDirectoryFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("IncludeInDirectoryFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("IncludeInDirectoryFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Despite the singular name this holds an ICustomers collection.
		''' </summary>
		Friend _CustomerToDuplicate As CALNENIX.API.CustomerInfo.ICustomers
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerToDuplicate As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerToDuplicate
			Get
				' Returns Nothing until assigned.
				Return _CustomerToDuplicate
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeMembersList As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeMembersList
			Get
				' Read on each call.
				Return CType(Getter("CommitteeMembersList"), CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
			End Get
		End Property


		''' <summary>
		''' A field separate from SegmentRuleCode, which reads through Getter. It has no String
		''' companion and is not named in PropertyDescriptors.
		''' </summary>
		Friend _CusTypeSegmentRuleCode As CALNENIX.API.Core.ICode
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CusTypeSegmentRuleCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.CusTypeSegmentRuleCode
			Get
				' Returns Nothing until assigned.
				Return _CusTypeSegmentRuleCode
			End Get
		End Property

		''' <summary>
		''' Written separately from COMSubgroupSubID, and COMSubgroupInfo is read under its own key.
		''' This class does not refresh one when the others change.
		''' </summary>
		Public Overridable Property COMSubgroupMasterID As String Implements CALNENIX.API.CustomerInfo.ICustomer.COMSubgroupMasterID
			Get
				' Ninety-first ordering name.
				Return CType(Getter("COMSubgroupMasterID"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("COMSubgroupMasterID", Value)
			End Set
		End Property

		''' <summary>
		''' Ninety-second ordering name.
		''' </summary>
		Public Overridable Property COMSubgroupSubID As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.COMSubgroupSubID
			Get
				' Nothing reads as 0.
				Return CType(Getter("COMSubgroupSubID"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Any Integer is accepted.
				Setter("COMSubgroupSubID", Value)
			End Set
		End Property

		''' <summary>
		''' Read under its own key.
		''' </summary>
		Public Overridable ReadOnly Property COMSubgroupInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.COMSubgroupInfo
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("COMSubgroupInfo"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SubgroupCounts As CALNENIX.API.MembershipInfo.IMembershipCounts Implements CALNENIX.API.CustomerInfo.ICustomer.SubgroupCounts
			Get
				' Read on each call.
				Return CType(Getter("SubgroupCounts"), CALNENIX.API.MembershipInfo.IMembershipCounts)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SubgroupMembers As CALNENIX.API.CustomerInfo.ICustomerSubgroupMembers Implements CALNENIX.API.CustomerInfo.ICustomer.SubgroupMembers
			Get
				' Read on each call.
				Return CType(Getter("SubgroupMembers"), CALNENIX.API.CustomerInfo.ICustomerSubgroupMembers)
			End Get
		End Property

		''' <summary>
		''' Stored only. DeleteRelatedDocument and DeleteServerSideRelatedDocument throw in this
		''' class, so neither reads it here.
		''' </summary>
		Friend _IsRelatedDocumentDeleteRequired As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property IsRelatedDocumentDeleteRequired As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsRelatedDocumentDeleteRequired
			Get
				' Returns False until assigned.
				Return _IsRelatedDocumentDeleteRequired
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_IsRelatedDocumentDeleteRequired = value
			End Set
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _IsTransactionCC As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property IsTransactionCC As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsTransactionCC
			Get
				' Returns False until assigned.
				Return _IsTransactionCC
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_IsTransactionCC = value
			End Set
		End Property

		''' <summary>
		''' A plain string with no parsing in this class. Its format is whatever the assigning code
		''' puts in.
		''' </summary>
		Friend _ReciprocalIDs As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property ReciprocalIDs As String Implements CALNENIX.API.CustomerInfo.ICustomer.ReciprocalIDs
			Get
				' Returns "" until assigned.
				Return _ReciprocalIDs
			End Get
			Set(ByVal value As String)
				' Accepts Nothing, which the getter then returns.
				_ReciprocalIDs = value
			End Set
		End Property

		''' <summary>
		''' Field-held single activity.
		''' </summary>
		Friend _ActivityByUserID As CALNENIX.API.CustomerInfo.ICustomerActivity
		''' <summary>
		''' Read-only from outside; CreateActivityByUserID throws here and never fills it.
		''' </summary>
		Public Overridable ReadOnly Property ActivityByUserID As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomer.ActivityByUserID
			Get
				' Returns Nothing until assigned.
				Return _ActivityByUserID
			End Get
		End Property

		''' <summary>
		''' Singular type despite the plural name.
		''' </summary>
		Public Overridable ReadOnly Property Volunteers As CALNENIX.API.CustomerInfo.ICustomerVolunteer Implements CALNENIX.API.CustomerInfo.ICustomer.Volunteers
			Get
				' Read on each call.
				Return CType(Getter("Volunteers"), CALNENIX.API.CustomerInfo.ICustomerVolunteer)
			End Get
		End Property

		''' <summary>
		''' Mapped flag; CreateVolunteerRecord and DeleteVolunteerRecord throw here and do not touch
		''' it.
		''' </summary>
		Public Overridable Property VolunteerFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.VolunteerFlag
			Get
				' Ninety-third ordering name; an unset key reads as False.
				Return CType(Getter("VolunteerFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("VolunteerFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Held as a String and not computed from BirthDate in this class.
		''' </summary>
		Friend _Age As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property Age As String Implements CALNENIX.API.CustomerInfo.ICustomer.Age
			Get
				' Returns "" until assigned.
				Return _Age
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property TranscriptCustomerCECreditSummary As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.TranscriptCustomerCECreditSummary
			Get
				' Read on each call.
				Return CType(Getter("TranscriptCustomerCECreditSummary"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter; ImageId is stored under a separate key.
		''' </summary>
		Public Overridable ReadOnly Property ApplicationImage As CALNENIX.API.ApplicationInfo.IApplicationImage Implements CALNENIX.API.CustomerInfo.ICustomer.ApplicationImage
			Get
				' Read on each call.
				Return CType(Getter("ApplicationImage"), CALNENIX.API.ApplicationInfo.IApplicationImage)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingProspectsAppealViewList As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingProspectsAppealViewList
			Get
				' Read on each call.
				Return CType(Getter("FundRaisingProspectsAppealViewList"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CusMatchingGiftPlanInfo As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans Implements CALNENIX.API.CustomerInfo.ICustomer.CusMatchingGiftPlanInfo
			Get
				' Read on each call.
				Return CType(Getter("CusMatchingGiftPlanInfo"), CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
			End Get
		End Property

		''' <summary>
		''' A separate field from EmployeesforMatchingGiftPlan; neither is filtered from the other
		''' here.
		''' </summary>
		Friend _Employees As CALNENIX.API.CustomerInfo.ICustomers
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property Employees As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.CustomerInfo.ICustomer.Employees
			Get
				' Returns Nothing until assigned.
				Return _Employees
			End Get
		End Property

		''' <summary>
		''' Collection counterpart of AdvertisingAgencyCustomer.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingAgencyCustomers As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingAgencyCustomers
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingAgencyCustomers"), CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers)
			End Get
		End Property

		''' <summary>
		''' Collection counterpart of AdvertisingCustomer.
		''' </summary>
		Public Overridable ReadOnly Property AdvertisingCustomers As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingCustomers
			Get
				' Read on each call.
				Return CType(Getter("AdvertisingCustomers"), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers)
			End Get
		End Property

		''' <summary>
		''' Field-held analysis object.
		''' </summary>
		Friend _CustomerPurchaseAnalysis As CALNENIX.API.Core.IPurchaseAnalysis
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerPurchaseAnalysis As CALNENIX.API.Core.IPurchaseAnalysis Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerPurchaseAnalysis
			Get
				' Returns Nothing until assigned.
				Return _CustomerPurchaseAnalysis
			End Get
		End Property

		''' <summary>
		''' Same type as ARReceipts but held in a field.
		''' </summary>
		Friend _RecentReceipts As CALNENIX.API.AccountingInfo.IARReceipts
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property RecentReceipts As CALNENIX.API.AccountingInfo.IARReceipts Implements CALNENIX.API.CustomerInfo.ICustomer.RecentReceipts
			Get
				' Returns Nothing until assigned.
				Return _RecentReceipts
			End Get
		End Property

		''' <summary>
		''' Same type as OrdersPlacedRecently, separate field.
		''' </summary>
		Friend _RecentOrders As CALNENIX.API.OrderInfo.IOrderHistoryViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property RecentOrders As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.RecentOrders
			Get
				' Returns Nothing until assigned.
				Return _RecentOrders
			End Get
		End Property

		''' <summary>
		''' AdvertiserFlag and AdvertisingAgencyFlag are mapped. CreateAdvertiser and CreateAgency
		''' throw in this class and so do not set them.
		''' </summary>
		Public Overridable Property AdvertiserFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertiserFlag
			Get
				' Ninety-fourth ordering name; an unset key reads as False.
				Return CType(Getter("AdvertiserFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("AdvertiserFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Ninety-fifth ordering name.
		''' </summary>
		Public Overridable Property AdvertisingAgencyFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AdvertisingAgencyFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("AdvertisingAgencyFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Not kept exclusive with AdvertiserFlag.
				Setter("AdvertisingAgencyFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Ninety-sixth ordering name.
		''' </summary>
		Public Overridable Property BpaTitleOnlyFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.BpaTitleOnlyFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("BpaTitleOnlyFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("BpaTitleOnlyFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The first, last and largest donation fields are filled independently and read as
		''' Date.MinValue or 0 until assigned.
		''' </summary>
		Friend _FirstDonationDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property FirstDonationDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.FirstDonationDate
			Get
				' Returns Date.MinValue until assigned.
				Return _FirstDonationDate
			End Get
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _FirstDonationAmount As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property FirstDonationAmount As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.FirstDonationAmount
			Get
				' Returns 0 until assigned.
				Return _FirstDonationAmount
			End Get
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _LastDonationAmount As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastDonationAmount As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.LastDonationAmount
			Get
				' Returns 0 until assigned.
				Return _LastDonationAmount
			End Get
		End Property

		''' <summary>
		''' Starts as Date.MinValue.
		''' </summary>
		Friend _LastDonationDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastDonationDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.LastDonationDate
			Get
				' Returns Date.MinValue until assigned.
				Return _LastDonationDate
			End Get
		End Property

		''' <summary>
		''' Starts at 0; not computed from any order list here.
		''' </summary>
		Friend _PledgeCurrentBalance As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PledgeCurrentBalance As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.PledgeCurrentBalance
			Get
				' Returns 0 until assigned.
				Return _PledgeCurrentBalance
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _LastDonationGiftName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastDonationGiftName As String Implements CALNENIX.API.CustomerInfo.ICustomer.LastDonationGiftName
			Get
				' Returns "" until assigned.
				Return _LastDonationGiftName
			End Get
		End Property

		''' <summary>
		''' Field-held list of the same type as Relationships.
		''' </summary>
		Friend _LiveRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LiveRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements CALNENIX.API.CustomerInfo.ICustomer.LiveRelationships
			Get
				' Returns Nothing until assigned.
				Return _LiveRelationships
			End Get
		End Property

		''' <summary>
		''' ProspectId and ListCode are free strings, not validated here.
		''' </summary>
		Public Overridable Property ProspectId As String Implements CALNENIX.API.CustomerInfo.ICustomer.ProspectId
			Get
				' Ninety-seventh ordering name.
				Return CType(Getter("ProspectId"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("ProspectId", Value)
			End Set
		End Property

		''' <summary>
		''' Ninety-eighth ordering name.
		''' </summary>
		Public Overridable Property ListCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.ListCode
			Get
				' Returns Nothing when unset.
				Return CType(Getter("ListCode"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("ListCode", Value)
			End Set
		End Property

		''' <summary>
		''' Separate from PrimaryCurrentMembershipForOrganization.
		''' </summary>
		Friend _PrimaryCurrentMembershipForUnit As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryCurrentMembershipForUnit As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryCurrentMembershipForUnit
			Get
				' Returns Nothing until assigned.
				Return _PrimaryCurrentMembershipForUnit
			End Get
		End Property

		''' <summary>
		''' Separate from the unit-level field.
		''' </summary>
		Friend _PrimaryCurrentMembershipForOrganization As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryCurrentMembershipForOrganization As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryCurrentMembershipForOrganization
			Get
				' Returns Nothing until assigned.
				Return _PrimaryCurrentMembershipForOrganization
			End Get
		End Property

		''' <summary>
		''' Field-held view list.
		''' </summary>
		Friend _CustomerAppearanceViewList As CALNENIX.API.CustomerInfo.ICustomerAppearanceViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAppearanceViewList As CALNENIX.API.CustomerInfo.ICustomerAppearanceViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAppearanceViewList
			Get
				' Returns Nothing until assigned.
				Return _CustomerAppearanceViewList
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _DonorGivingStatusCode As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DonorGivingStatusCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.DonorGivingStatusCode
			Get
				' Returns "" until assigned.
				Return _DonorGivingStatusCode
			End Get
		End Property

		''' <summary>
		''' Settable totals. No order-history call in this class updates them, because
		''' CustomerOrderHistories throws here.
		''' </summary>
		Friend _TotalAmountForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalAmountForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalAmountForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalAmountForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' Not computed from the amount above.
		''' </summary>
		Friend _TotalBalanceForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalBalanceForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalBalanceForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalBalanceForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalBalanceForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerCreditCardProfiles As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerCreditCardProfiles
			Get
				' Read on each call.
				Return CType(Getter("CustomerCreditCardProfiles"), CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles)
			End Get
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _IsAnAssociateMember As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsAnAssociateMember As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsAnAssociateMember
			Get
				' Returns False until assigned.
				Return _IsAnAssociateMember
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property DCDSendLogs As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs Implements CALNENIX.API.CustomerInfo.ICustomer.DCDSendLogs
			Get
				' Read on each call.
				Return CType(Getter("DCDSendLogs"), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
			End Get
		End Property

		''' <summary>
		''' A plain flag, independent of the mapped NotADuplicateFlag and
		''' PotentialDuplicateReviewFlag.
		''' </summary>
		Friend _OverrideDuplicateCheck As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property OverrideDuplicateCheck As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.OverrideDuplicateCheck
			Get
				' Returns False until assigned.
				Return _OverrideDuplicateCheck
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_OverrideDuplicateCheck = value
			End Set
		End Property


		''' <summary>
		''' Mapped and named in PropertyDescriptors, unlike OverrideDuplicateCheck just above.
		''' </summary>
		Public Overridable Property PotentialDuplicateReviewFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PotentialDuplicateReviewFlag
			Get
				' Ninety-ninth ordering name; an unset key reads as False.
				Return CType(Getter("PotentialDuplicateReviewFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("PotentialDuplicateReviewFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Hundredth ordering name.
		''' </summary>
		Public Overridable Property DuplicateReason As String Implements CALNENIX.API.CustomerInfo.ICustomer.DuplicateReason
			Get
				' Returns Nothing when unset.
				Return CType(Getter("DuplicateReason"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("DuplicateReason", Value)
			End Set
		End Property

		''' <summary>
		''' A Decimal with no range check in this class; Nothing reads as 0.
		''' </summary>
		Public Overridable Property DuplicateMatchProbability As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.DuplicateMatchProbability
			Get
				' A stored Double such as 0.85 converts to 0.85D.
				Return CType(Getter("DuplicateMatchProbability"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				' Any Decimal is passed on, including negatives.
				Setter("DuplicateMatchProbability", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAuditDefaultInfo As CALNENIX.API.CustomerInfo.ICustomerAuditDefault Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAuditDefaultInfo
			Get
				' Read on each call.
				Return CType(Getter("CustomerAuditDefaultInfo"), CALNENIX.API.CustomerInfo.ICustomerAuditDefault)
			End Get
		End Property

		''' <summary>
		''' Read through Getter; GetPotentialOneClickDuplicateCustomer throws here and does not read
		''' it.
		''' </summary>
		Public Overridable ReadOnly Property CustomerPotentialOneClickDuplicates As CALNENIX.API.CustomerInfo.ICustomerPotentialOneclickDuplicates Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerPotentialOneClickDuplicates
			Get
				' Read on each call.
				Return CType(Getter("CustomerPotentialOneClickDuplicates"), CALNENIX.API.CustomerInfo.ICustomerPotentialOneclickDuplicates)
			End Get
		End Property

		''' <summary>
		''' Not summed from the active and proforma counts; with 3 active and 2 proforma it stays 0
		''' until assembly code sets it.
		''' </summary>
		Friend _TotalSubGroupMemberCount As Integer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalSubGroupMemberCount As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.TotalSubGroupMemberCount
			Get
				' Returns 0 until assigned.
				Return _TotalSubGroupMemberCount
			End Get
		End Property

		''' <summary>
		''' Stored only. Setting PrimaryJobTitle does not change it here.
		''' </summary>
		Friend _IsPrimaryJobTitleChangedByAddress As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property IsPrimaryJobTitleChangedByAddress As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsPrimaryJobTitleChangedByAddress
			Get
				' Returns False until assigned.
				Return _IsPrimaryJobTitleChangedByAddress
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_IsPrimaryJobTitleChangedByAddress = value
			End Set
		End Property

		''' <summary>
		''' Written apart from OrganizationId; this class copies nothing between them.
		''' </summary>
		Public Overridable Property OriginalOrganizationId As String Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalOrganizationId
			Get
				' Hundred-and-second ordering name.
				Return CType(Getter("OriginalOrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("OriginalOrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' Hundred-and-third ordering name.
		''' </summary>
		Public Overridable Property OriginalOrganizationUnitId As String Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalOrganizationUnitId
			Get
				' Returns Nothing when unset.
				Return CType(Getter("OriginalOrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				' Written without touching OrganizationUnitId.
				Setter("OriginalOrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Hundred-and-fourth ordering name.
		''' </summary>
		Public Overridable Property OriginalSourceCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalSourceCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("OriginalSourceCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("OriginalSourceCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the OriginalSourceCode key.
		''' </summary>
		Public Property OriginalSourceCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.OriginalSourceCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("OriginalSourceCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Needs a non-Nothing OriginalSourceCode, because List is called on it before the
				' assignment.
				Me.OriginalSourceCode = Me.OriginalSourceCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Hundred-and-fifth ordering name.
		''' </summary>
		Public Overridable Property AllowSystemNotificationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowSystemNotificationFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("AllowSystemNotificationFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("AllowSystemNotificationFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerOptIns As CALNENIX.API.CustomerInfo.ICustomerOptIns Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerOptIns
			Get
				' Read on each call.
				Return CType(Getter("CustomerOptIns"), CALNENIX.API.CustomerInfo.ICustomerOptIns)
			End Get
		End Property


		''' <summary>
		''' Settable directly and independent of OptionType and CustomerOptIns.
		''' </summary>
		Friend _UnsubscribedOptions As CALNENIX.API.Core.IUnSubscribedOptionsList
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property UnsubscribedOptions As CALNENIX.API.Core.IUnSubscribedOptionsList Implements CALNENIX.API.CustomerInfo.ICustomer.UnsubscribedOptions
			Get
				' Returns Nothing until assigned.
				Return _UnsubscribedOptions
			End Get
			Set(ByVal value As CALNENIX.API.Core.IUnSubscribedOptionsList)
				' Held only in the field.
				_UnsubscribedOptions = value
			End Set
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _OptionType As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property OptionType As String Implements CALNENIX.API.CustomerInfo.ICustomer.OptionType
			Get
				' Returns "" until assigned.
				Return _OptionType
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_OptionType = value
			End Set
		End Property

		''' <summary>
		''' TotalGiftAmount and GiftThisYearAmount are independent fields; neither is summed from
		''' the other here.
		''' </summary>
		Friend _TotalGiftAmount As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TotalGiftAmount As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalGiftAmount
			Get
				' Returns 0 until assigned.
				Return _TotalGiftAmount
			End Get
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _GiftThisYearAmount As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property GiftThisYearAmount As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.GiftThisYearAmount
			Get
				' Returns 0 until assigned.
				Return _GiftThisYearAmount
			End Get
		End Property

		''' <summary>
		''' Starts as Date.MinValue.
		''' </summary>
		Friend _LargestDonationDate As Date
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LargestDonationDate As Date Implements CALNENIX.API.CustomerInfo.ICustomer.LargestDonationDate
			Get
				' Returns Date.MinValue until assigned.
				Return _LargestDonationDate
			End Get
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _LargestDonationAmount As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LargestDonationAmount As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.LargestDonationAmount
			Get
				' Returns 0 until assigned.
				Return _LargestDonationAmount
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _DonorGivingClassCode As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DonorGivingClassCode As String Implements CALNENIX.API.CustomerInfo.ICustomer.DonorGivingClassCode
			Get
				' Returns "" until assigned.
				Return _DonorGivingClassCode
			End Get
		End Property

		''' <summary>
		''' Field-held communication list.
		''' </summary>
		Friend _NonPrimaryEmergencyContactsCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property NonPrimaryEmergencyContactsCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.NonPrimaryEmergencyContactsCommunicationRecords
			Get
				' Returns Nothing until assigned.
				Return _NonPrimaryEmergencyContactsCommunicationRecords
			End Get
		End Property

		''' <summary>
		''' Unlike the string fields around it, this one has no initializer and reads as Nothing
		''' until assigned. It is separate from Ssn, which goes through Getter, and nothing here
		''' keeps the two in step.
		''' </summary>
		Friend _SsnEncrypted As String
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SsnEncrypted As String Implements CALNENIX.API.CustomerInfo.ICustomer.SsnEncrypted
			Get
				' Returns Nothing until assigned, unlike the neighbouring string fields.
				Return _SsnEncrypted
			End Get
			Set(ByVal value As String)
				' Held only in the field.
				_SsnEncrypted = value
			End Set
		End Property

		''' <summary>
		''' Same ICode-plus-String pattern as CustomerClassCode.
		''' </summary>
		Public Overridable Property MaritalStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.MaritalStatusCode
			Get
				' Hundred-and-sixth ordering name.
				Return CType(Getter("MaritalStatusCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("MaritalStatusCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the MaritalStatusCode key.
		''' </summary>
		Public Property MaritalStatusCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.MaritalStatusCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("MaritalStatusCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Reads MaritalStatusCode, looks Value up and assigns the converted result back.
				Me.MaritalStatusCode = Me.MaritalStatusCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Hundred-and-seventh ordering name.
		''' </summary>
		Public Overridable Property SpouseFirstName As String Implements CALNENIX.API.CustomerInfo.ICustomer.SpouseFirstName
			Get
				' Returns Nothing when unset.
				Return CType(Getter("SpouseFirstName"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("SpouseFirstName", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter; CreateSalutation and UpdateSalutation throw here and do not change
		''' it.
		''' </summary>
		Public Overridable ReadOnly Property Salutations As CALNENIX.API.CustomerInfo.ICustomerSalutations Implements CALNENIX.API.CustomerInfo.ICustomer.Salutations
			Get
				' Read on each call.
				Return CType(Getter("Salutations"), CALNENIX.API.CustomerInfo.ICustomerSalutations)
			End Get
		End Property

		''' <summary>
		''' A separate field from NonPrimaryEmergencyContactsCommunicationRecords and from
		''' CommunicationEmergencyContacts.
		''' </summary>
		Friend _NonEmergencyCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property NonEmergencyCommunicationRecords As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.NonEmergencyCommunicationRecords
			Get
				' Returns Nothing until assigned.
				Return _NonEmergencyCommunicationRecords
			End Get
		End Property

		''' <summary>
		''' A plain field, not passed to Setter, so it is not among the mapped names in
		''' PropertyDescriptors.
		''' </summary>
		Friend _AnonymousFlag As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property AnonymousFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AnonymousFlag
			Get
				' Returns False until assigned.
				Return _AnonymousFlag
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_AnonymousFlag = value
			End Set
		End Property


		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _AcknowledgementName As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property AcknowledgementName As String Implements CALNENIX.API.CustomerInfo.ICustomer.AcknowledgementName
			Get
				' Returns "" until assigned.
				Return _AcknowledgementName
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_AcknowledgementName = value
			End Set
		End Property

		''' <summary>
		''' Hundred-and-eighth ordering name.
		''' </summary>
		Public Overridable Property AllowAdvocacyFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AllowAdvocacyFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("AllowAdvocacyFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("AllowAdvocacyFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Same type as Relationships, under its own key.
		''' </summary>
		Public Overridable ReadOnly Property SavedRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements CALNENIX.API.CustomerInfo.ICustomer.SavedRelationships
			Get
				' Read on each call.
				Return CType(Getter("SavedRelationships"), CALNENIX.API.CustomerInfo.ICustomerRelationships)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerDisclosures As CALNENIX.API.CustomerInfo.ICustomerDisclosures Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerDisclosures
			Get
				' Read on each call.
				Return CType(Getter("CustomerDisclosures"), CALNENIX.API.CustomerInfo.ICustomerDisclosures)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property AbstractReviewers As CALNENIX.API.AbstractInfo.IAbstractReviewers Implements CALNENIX.API.CustomerInfo.ICustomer.AbstractReviewers
			Get
				' Read on each call.
				Return CType(Getter("AbstractReviewers"), CALNENIX.API.AbstractInfo.IAbstractReviewers)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CommunicationEmergencyContacts As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts Implements CALNENIX.API.CustomerInfo.ICustomer.CommunicationEmergencyContacts
			Get
				' Read on each call.
				Return CType(Getter("CommunicationEmergencyContacts"), CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
			End Get
		End Property

		''' <summary>
		''' Read through Getter; AssignSalesTerritoryToCustomer throws here and does not change it.
		''' </summary>
		Public Overridable ReadOnly Property CustomerSalesAssignments As CALNENIX.API.CustomerInfo.ICustomerSalesAssignments Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerSalesAssignments
			Get
				' Read on each call.
				Return CType(Getter("CustomerSalesAssignments"), CALNENIX.API.CustomerInfo.ICustomerSalesAssignments)
			End Get
		End Property

		''' <summary>
		''' A single view item, kept apart from the RecentOrders and OrdersPlacedRecently lists; it
		''' is not taken from either one here.
		''' </summary>
		Friend _LastOrderPlaced As CALNENIX.API.OrderInfo.IOrderHistoryView
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastOrderPlaced As CALNENIX.API.OrderInfo.IOrderHistoryView Implements CALNENIX.API.CustomerInfo.ICustomer.LastOrderPlaced
			Get
				' Returns Nothing until assigned.
				Return _LastOrderPlaced
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAbstractStaffRoles As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAbstractStaffRoles
			Get
				' Read on each call.
				Return CType(Getter("CustomerAbstractStaffRoles"), CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles)
			End Get
		End Property

		''' <summary>
		''' Read through Getter; RefreshCommitteeParticipation throws here and does not reload it.
		''' </summary>
		Public Overridable ReadOnly Property CommitteeParticipation As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CommitteeParticipation
			Get
				' Read on each call.
				Return CType(Getter("CommitteeParticipation"), CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
			End Get
		End Property

		''' <summary>
		''' Hundred-and-ninth ordering name.
		''' </summary>
		Public Overridable Property CurrencyCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomer.CurrencyCode
			Get
				' Returns the stored ICode or Nothing.
				Return CType(Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Stored as given.
				Setter("CurrencyCode", Value)
			End Set
		End Property

		''' <summary>
		''' String view over the CurrencyCode key.
		''' </summary>
		Public Property CurrencyCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomer.CurrencyCodeString
			Get
				' Reads with True as the second argument.
				Return CType(Getter("CurrencyCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Same pattern as CustomerClassCodeString. The lookup goes through the
				' CurrencyCode object held at the time of the call.
				Me.CurrencyCode = Me.CurrencyCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Single view item, separate from the committee lists.
		''' </summary>
		Friend _PrimaryCommitteeMembership As CALNENIX.API.CommitteeInfo.ICommitteeMemberListView
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryCommitteeMembership As CALNENIX.API.CommitteeInfo.ICommitteeMemberListView Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryCommitteeMembership
			Get
				' Returns Nothing until assigned.
				Return _PrimaryCommitteeMembership
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property FundEventRegistrants As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants Implements CALNENIX.API.CustomerInfo.ICustomer.FundEventRegistrants
			Get
				' Read on each call.
				Return CType(Getter("FundEventRegistrants"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
			End Get
		End Property

		''' <summary>
		''' A Long defaulting to 0. It is separate from RegisteringToEventId and
		''' RegisteringEventDetailInfo.
		''' </summary>
		Friend _FundEventDetailID As Long
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property FundEventDetailID As Long Implements CALNENIX.API.CustomerInfo.ICustomer.FundEventDetailID
			Get
				' Returns 0 until assigned.
				Return _FundEventDetailID
			End Get
			Set(ByVal value As Long)
				' Held only in the field.
				_FundEventDetailID = value
			End Set
		End Property

		''' <summary>
		''' Written separately from WalkEmployerSubCustomerID; the pair is not validated together
		''' here.
		''' </summary>
		Friend _WalkEmployerMasterCustomerID As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WalkEmployerMasterCustomerID As String Implements CALNENIX.API.CustomerInfo.ICustomer.WalkEmployerMasterCustomerID
			Get
				' Returns "" until assigned.
				Return _WalkEmployerMasterCustomerID
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_WalkEmployerMasterCustomerID = value
			End Set
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _WalkEmployerSubCustomerID As Integer
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WalkEmployerSubCustomerID As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.WalkEmployerSubCustomerID
			Get
				' Returns 0 until assigned.
				Return _WalkEmployerSubCustomerID
			End Get
			Set(ByVal value As Integer)
				' Held only in the field.
				_WalkEmployerSubCustomerID = value
			End Set
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _RegisteringToEventId As Long
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property RegisteringToEventId As Long Implements CALNENIX.API.CustomerInfo.ICustomer.RegisteringToEventId
			Get
				' Returns 0 until assigned.
				Return _RegisteringToEventId
			End Get
			Set(ByVal value As Long)
				' Held only in the field.
				_RegisteringToEventId = value
			End Set
		End Property

		''' <summary>
		''' Read-only from outside, unlike the settable MapCategory string below; assigning
		''' MapCategory does not rebuild this list.
		''' </summary>
		Friend _MapCategoryCodeList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MapCategoryCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.MapCategoryCodeList
			Get
				' Returns Nothing until assigned.
				Return _MapCategoryCodeList
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string; MapTypeCodeList is not rebuilt when it changes.
		''' </summary>
		Friend _MapType As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property MapType As String Implements CALNENIX.API.CustomerInfo.ICustomer.MapType
			Get
				' Returns "" until assigned.
				Return _MapType
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_MapType = value
			End Set
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _MapCategory As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property MapCategory As String Implements CALNENIX.API.CustomerInfo.ICustomer.MapCategory
			Get
				' Returns "" until assigned.
				Return _MapCategory
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_MapCategory = value
			End Set
		End Property

		''' <summary>
		''' Field-held code list.
		''' </summary>
		Friend _MapTypeCodeList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MapTypeCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.MapTypeCodeList
			Get
				' Returns Nothing until assigned.
				Return _MapTypeCodeList
			End Get
		End Property

		''' <summary>
		''' Read-only despite the Get prefix; the value is set through the Friend field.
		''' </summary>
		Friend _GetAddedRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property GetAddedRegistrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant Implements CALNENIX.API.CustomerInfo.ICustomer.GetAddedRegistrant
			Get
				' Returns Nothing until assigned.
				Return _GetAddedRegistrant
			End Get
		End Property

		''' <summary>
		''' Field-held event detail.
		''' </summary>
		Friend _RegisteringEventDetailInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property RegisteringEventDetailInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.CustomerInfo.ICustomer.RegisteringEventDetailInfo
			Get
				' Returns Nothing until assigned.
				Return _RegisteringEventDetailInfo
			End Get
		End Property

		''' <summary>
		''' Independent of SSOWebUserID and of the WebUsers collection; nothing here copies one into
		''' the other.
		''' </summary>
		Friend _WebUserID As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WebUserID As String Implements CALNENIX.API.CustomerInfo.ICustomer.WebUserID
			Get
				' Returns "" until assigned.
				Return _WebUserID
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_WebUserID = value
			End Set
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _WebPassword As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WebPassword As String Implements CALNENIX.API.CustomerInfo.ICustomer.WebPassword
			Get
				' Returns "" until assigned.
				Return _WebPassword
			End Get
			Set(ByVal value As String)
				' Stores the text exactly as given.
				_WebPassword = value
			End Set
		End Property

		''' <summary>
		''' Held independently of WebPassword; this class never compares the two.
		''' </summary>
		Friend _WebConfirmPassword As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WebConfirmPassword As String Implements CALNENIX.API.CustomerInfo.ICustomer.WebConfirmPassword
			Get
				' Returns "" until assigned.
				Return _WebConfirmPassword
			End Get
			Set(ByVal value As String)
				' Stores the text exactly as given.
				_WebConfirmPassword = value
			End Set
		End Property

		''' <summary>
		''' Mapped, and independent of PrimarySearchGroupName further down, which is a field.
		''' </summary>
		Public Overridable Property PrimarySearchGroup As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimarySearchGroup
			Get
				' Hundred-and-tenth ordering name.
				Return CType(Getter("PrimarySearchGroup"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("PrimarySearchGroup", Value)
			End Set
		End Property

		''' <summary>
		''' Hundred-and-eleventh ordering name.
		''' </summary>
		Public Overridable Property PrimarySearchGroupOverrideFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.PrimarySearchGroupOverrideFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("PrimarySearchGroupOverrideFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing PrimarySearchGroup.
				Setter("PrimarySearchGroupOverrideFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Starts as False; IsSegmentationExistsForCommittee throws here and never sets it.
		''' </summary>
		Friend _IsSegmentationExistsForPrimaryCommittee As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsSegmentationExistsForPrimaryCommittee As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsSegmentationExistsForPrimaryCommittee
			Get
				' Returns False until assigned.
				Return _IsSegmentationExistsForPrimaryCommittee
			End Get
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _IsSegmentationExistsForCOMSubgroupCommittee As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsSegmentationExistsForCOMSubgroupCommittee As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsSegmentationExistsForCOMSubgroupCommittee
			Get
				' Returns False until assigned.
				Return _IsSegmentationExistsForCOMSubgroupCommittee
			End Get
		End Property

		''' <summary>
		''' Mapped flag, independent of the family-member fields further down.
		''' </summary>
		Public Overridable Property FamilyFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.FamilyFlag
			Get
				' Hundred-and-twelfth ordering name.
				Return CType(Getter("FamilyFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("FamilyFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _BranchLabelName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property BranchLabelName As String Implements CALNENIX.API.CustomerInfo.ICustomer.BranchLabelName
			Get
				' Returns "" until assigned.
				Return _BranchLabelName
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ChapterLabelName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ChapterLabelName As String Implements CALNENIX.API.CustomerInfo.ICustomer.ChapterLabelName
			Get
				' Returns "" until assigned.
				Return _ChapterLabelName
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _RegionLabelName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property RegionLabelName As String Implements CALNENIX.API.CustomerInfo.ICustomer.RegionLabelName
			Get
				' Returns "" until assigned.
				Return _RegionLabelName
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _PrimarySearchGroupName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PrimarySearchGroupName As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimarySearchGroupName
			Get
				' Returns "" until assigned.
				Return _PrimarySearchGroupName
			End Get
		End Property

		''' <summary>
		''' One string, separate from MasterCustomerId and SubCustomerId; this class does not build
		''' it from them.
		''' </summary>
		Friend _MastCustSubCustID As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MastCustSubCustID As String Implements CALNENIX.API.CustomerInfo.ICustomer.MastCustSubCustID
			Get
				' Returns "" until assigned.
				Return _MastCustSubCustID
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property PrimarySearchPostalMap As CALNENIX.API.CustomerInfo.ICustomerPostalMaps Implements CALNENIX.API.CustomerInfo.ICustomer.PrimarySearchPostalMap
			Get
				' Read on each call.
				Return CType(Getter("PrimarySearchPostalMap"), CALNENIX.API.CustomerInfo.ICustomerPostalMaps)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CusChapterHistory As CALNENIX.API.CustomerInfo.ICustomerChapterHistories Implements CALNENIX.API.CustomerInfo.ICustomer.CusChapterHistory
			Get
				' Read on each call.
				Return CType(Getter("CusChapterHistory"), CALNENIX.API.CustomerInfo.ICustomerChapterHistories)
			End Get
		End Property

		''' <summary>
		''' Field-held list despite the Get prefix.
		''' </summary>
		Friend _GetCurrentActiveCommitteeMemberships As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property GetCurrentActiveCommitteeMemberships As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements CALNENIX.API.CustomerInfo.ICustomer.GetCurrentActiveCommitteeMemberships
			Get
				' Returns Nothing until assigned.
				Return _GetCurrentActiveCommitteeMemberships
			End Get
		End Property

		''' <summary>
		''' Single receipt, not taken from RecentReceipts here.
		''' </summary>
		Friend _LastReceipt As CALNENIX.API.AccountingInfo.IARReceipt
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LastReceipt As CALNENIX.API.AccountingInfo.IARReceipt Implements CALNENIX.API.CustomerInfo.ICustomer.LastReceipt
			Get
				' Returns Nothing until assigned.
				Return _LastReceipt
			End Get
		End Property

		''' <summary>
		''' Starts at 0; ReFetchActiveOrderBalance throws here and does not update it.
		''' </summary>
		Friend _ActiveOrderBalance As Decimal
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ActiveOrderBalance As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.ActiveOrderBalance
			Get
				' Returns 0 until assigned.
				Return _ActiveOrderBalance
			End Get
		End Property

		''' <summary>
		''' Field-held object.
		''' </summary>
		Friend _OrdersPerAddressID As CALNENIX.API.Core.IOrdersPerAddressID
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property OrdersPerAddressID As CALNENIX.API.Core.IOrdersPerAddressID Implements CALNENIX.API.CustomerInfo.ICustomer.OrdersPerAddressID
			Get
				' Returns Nothing until assigned.
				Return _OrdersPerAddressID
			End Get
		End Property

		''' <summary>
		''' A display string held apart from PrimaryContactMasterCustomerId and
		''' PrimaryContactSubCustomerId.
		''' </summary>
		Friend _DisplayPrimaryContactId As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DisplayPrimaryContactId As String Implements CALNENIX.API.CustomerInfo.ICustomer.DisplayPrimaryContactId
			Get
				' Returns "" until assigned.
				Return _DisplayPrimaryContactId
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _SubGroupAddressLabel As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property SubGroupAddressLabel As String Implements CALNENIX.API.CustomerInfo.ICustomer.SubGroupAddressLabel
			Get
				' Returns "" until assigned.
				Return _SubGroupAddressLabel
			End Get
		End Property

		''' <summary>
		''' Hundred-and-thirteenth ordering name.
		''' </summary>
		Public Overridable Property NameCredentialsDesc As String Implements CALNENIX.API.CustomerInfo.ICustomer.NameCredentialsDesc
			Get
				' Returns Nothing when unset.
				Return CType(Getter("NameCredentialsDesc"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("NameCredentialsDesc", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property AwardHistory As CALNENIX.API.AwardInfo.IAwardCustomerHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AwardHistory
			Get
				' Read on each call.
				Return CType(Getter("AwardHistory"), CALNENIX.API.AwardInfo.IAwardCustomerHistoryViewList)
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _DuplicateCustomerIdTobeUsed As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property DuplicateCustomerIdTobeUsed As String Implements CALNENIX.API.CustomerInfo.ICustomer.DuplicateCustomerIdTobeUsed
			Get
				' Returns "" until assigned.
				Return _DuplicateCustomerIdTobeUsed
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_DuplicateCustomerIdTobeUsed = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property Comments As CALNENIX.API.CustomerInfo.ICustomerComments Implements CALNENIX.API.CustomerInfo.ICustomer.Comments
			Get
				' Read on each call.
				Return CType(Getter("Comments"), CALNENIX.API.CustomerInfo.ICustomerComments)
			End Get
		End Property


		''' <summary>
		''' This social-media record and the two below are single communication items in their own
		''' fields, not looked up from Communications here.
		''' </summary>
		Friend _FaceBookRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property FaceBookRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.FaceBookRecord
			Get
				' Returns Nothing until assigned.
				Return _FaceBookRecord
			End Get
		End Property

		''' <summary>
		''' Another single communication item in its own field.
		''' </summary>
		Friend _TwitterRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property TwitterRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.TwitterRecord
			Get
				' Returns Nothing until assigned.
				Return _TwitterRecord
			End Get
		End Property

		''' <summary>
		''' Another single communication item in its own field.
		''' </summary>
		Friend _LinkedInRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property LinkedInRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.LinkedInRecord
			Get
				' Returns Nothing until assigned.
				Return _LinkedInRecord
			End Get
		End Property

		''' <summary>
		''' Field-held history list.
		''' </summary>
		Friend _DeletedCommHistories As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property DeletedCommHistories As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories Implements CALNENIX.API.CustomerInfo.ICustomer.DeletedCommHistories
			Get
				' Returns Nothing until assigned.
				Return _DeletedCommHistories
			End Get
		End Property

		''' <summary>
		''' Read through Getter, unlike DefaultBillingAddress and DefaultShippingAddress, which are
		''' fields.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryAddress
			Get
				' Read on each call.
				Return CType(Getter("PrimaryAddress"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			End Get
		End Property


		''' <summary>
		''' Read under its own key, separate from the PrimaryPhone string; this class does not sync
		''' the two.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryPhoneRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryPhoneRecord
			Get
				' Read on each call.
				Return CType(Getter("PrimaryPhoneRecord"), CALNENIX.API.CustomerInfo.ICustomerCommunication)
			End Get
		End Property


		''' <summary>
		''' Read under its own key, separate from the PrimaryFax string.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryFaxRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFaxRecord
			Get
				' Read on each call.
				Return CType(Getter("PrimaryFaxRecord"), CALNENIX.API.CustomerInfo.ICustomerCommunication)
			End Get
		End Property


		''' <summary>
		''' Read under its own key, separate from PrimaryEmailAddress.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryEmailRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryEmailRecord
			Get
				' Read on each call.
				Return CType(Getter("PrimaryEmailRecord"), CALNENIX.API.CustomerInfo.ICustomerCommunication)
			End Get
		End Property


		''' <summary>
		''' Read under its own key, separate from PrimaryUrl.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryWebRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryWebRecord
			Get
				' Read on each call.
				Return CType(Getter("PrimaryWebRecord"), CALNENIX.API.CustomerInfo.ICustomerCommunication)
			End Get
		End Property


		''' <summary>
		''' Read under its own key; there is no mobile phone string property.
		''' </summary>
		Public Overridable ReadOnly Property MobilePhoneRecord As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomer.MobilePhoneRecord
			Get
				' Read on each call.
				Return CType(Getter("MobilePhoneRecord"), CALNENIX.API.CustomerInfo.ICustomerCommunication)
			End Get
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _ConstantPrimaryFlag As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstantPrimaryFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.ConstantPrimaryFlag
			Get
				' Returns False until assigned.
				Return _ConstantPrimaryFlag
			End Get
		End Property

		''' <summary>
		''' Separate from DefaultBillingAddress and PrimaryAddress.
		''' </summary>
		Friend _FundRaisingDonorPreferredAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingDonorPreferredAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.FundRaisingDonorPreferredAddress
			Get
				' Returns Nothing until assigned.
				Return _FundRaisingDonorPreferredAddress
			End Get
		End Property

		''' <summary>
		''' These four order-history totals are settable and independent; no sum relation among them
		''' is enforced here.
		''' </summary>
		Friend _TotalNonPledgeAmountForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalNonPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalNonPledgeAmountForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalNonPledgeAmountForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalNonPledgeAmountForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _TotalPledgeAmountForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalPledgeAmountForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalPledgeAmountForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalPledgeAmountForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' Not computed from the balance total; a balance of 50 and a deferred 20 do not make this
		''' 70 unless it is assigned.
		''' </summary>
		Friend _TotalBalancePlusTotalDeferredForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalBalancePlusTotalDeferredForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalBalancePlusTotalDeferredForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalBalancePlusTotalDeferredForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalBalancePlusTotalDeferredForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' Starts at 0.
		''' </summary>
		Friend _TotalDeferredPledgeAmountForOrderHistoryRecords As Decimal
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property TotalDeferredPledgeAmountForOrderHistoryRecords As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.TotalDeferredPledgeAmountForOrderHistoryRecords
			Get
				' Returns 0 until assigned.
				Return _TotalDeferredPledgeAmountForOrderHistoryRecords
			End Get
			Set(ByVal value As Decimal)
				' Held only in the field.
				_TotalDeferredPledgeAmountForOrderHistoryRecords = value
			End Set
		End Property

		''' <summary>
		''' A read-only flag that setting Nickname or FirstName does not recompute.
		''' </summary>
		Friend _IsNickNameSameAsFirstName As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsNickNameSameAsFirstName As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsNickNameSameAsFirstName
			Get
				' Returns False until assigned.
				Return _IsNickNameSameAsFirstName
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property ConstituentRoles As CALNENIX.API.CustomerInfo.ICustomerConstituentRoles Implements CALNENIX.API.CustomerInfo.ICustomer.ConstituentRoles
			Get
				' Read on each call.
				Return CType(Getter("ConstituentRoles"), CALNENIX.API.CustomerInfo.ICustomerConstituentRoles)
			End Get
		End Property

		''' <summary>
		''' ConstituentPrimaryRole and ConstituentOtherRoles are strings held apart from the
		''' ConstituentRoles collection. AddConstituentRole and DeleteConstituentRole throw here and
		''' so never update them.
		''' </summary>
		Friend _ConstituentPrimaryRole As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstituentPrimaryRole As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstituentPrimaryRole
			Get
				' Returns "" until assigned.
				Return _ConstituentPrimaryRole
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _ConstituentOtherRoles As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstituentOtherRoles As String Implements CALNENIX.API.CustomerInfo.ICustomer.ConstituentOtherRoles
			Get
				' Returns "" until assigned.
				Return _ConstituentOtherRoles
			End Get
		End Property

		''' <summary>
		''' Field-held code list.
		''' </summary>
		Friend _ConstituentRoleCodeList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ConstituentRoleCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.ConstituentRoleCodeList
			Get
				' Returns Nothing until assigned.
				Return _ConstituentRoleCodeList
			End Get
		End Property

		''' <summary>
		''' Written separately from PrimaryFamilyContactSubCustomerId. PrimaryFamilyContactInfo and
		''' the PrimaryFamilyContact string are not refreshed from this pair here.
		''' </summary>
		Public Overridable Property PrimaryFamilyContactMasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFamilyContactMasterCustomerId
			Get
				' Hundred-and-fourteenth ordering name.
				Return CType(Getter("PrimaryFamilyContactMasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("PrimaryFamilyContactMasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Hundred-and-fifteenth ordering name.
		''' </summary>
		Public Overridable Property PrimaryFamilyContactSubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFamilyContactSubCustomerId
			Get
				' Nothing reads as 0.
				Return CType(Getter("PrimaryFamilyContactSubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Any Integer is accepted.
				Setter("PrimaryFamilyContactSubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Read under its own key.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryFamilyContactInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFamilyContactInfo
			Get
				' Returns Nothing when nothing is stored.
				Return CType(Getter("PrimaryFamilyContactInfo"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		''' <summary>
		''' Independent of LastRecentMembershipExpirationDate; not computed from it here.
		''' </summary>
		Friend _IsLastMembershipNotExpired As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property IsLastMembershipNotExpired As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsLastMembershipNotExpired
			Get
				' Returns False until assigned.
				Return _IsLastMembershipNotExpired
			End Get
		End Property

		''' <summary>
		''' A DataView reflects its underlying DataTable, so changes to that table show through here
		''' without reassigning the field.
		''' </summary>
		Friend _UnAssignedFamilyMembers As System.Data.DataView
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property UnAssignedFamilyMembers As System.Data.DataView Implements CALNENIX.API.CustomerInfo.ICustomer.UnAssignedFamilyMembers
			Get
				' Returns Nothing until assigned.
				Return _UnAssignedFamilyMembers
			End Get
		End Property

		''' <summary>
		''' Separate view from the unassigned one.
		''' </summary>
		Friend _AssignedFamilyMembers As System.Data.DataView
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AssignedFamilyMembers As System.Data.DataView Implements CALNENIX.API.CustomerInfo.ICustomer.AssignedFamilyMembers
			Get
				' Returns Nothing until assigned.
				Return _AssignedFamilyMembers
			End Get
		End Property

		''' <summary>
		''' Field-held code list.
		''' </summary>
		Friend _AllFamilyMembersList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllFamilyMembersList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.AllFamilyMembersList
			Get
				' Returns Nothing until assigned.
				Return _AllFamilyMembersList
			End Get
		End Property

		''' <summary>
		''' A settable string separate from the PrimaryFamilyContact ID pair; assigning it does not
		''' change those IDs.
		''' </summary>
		Friend _PrimaryFamilyContact As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property PrimaryFamilyContact As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFamilyContact
			Get
				' Returns "" until assigned.
				Return _PrimaryFamilyContact
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_PrimaryFamilyContact = value
			End Set
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _PrimaryFamilyContactCaption As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PrimaryFamilyContactCaption As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrimaryFamilyContactCaption
			Get
				' Returns "" until assigned.
				Return _PrimaryFamilyContactCaption
			End Get
		End Property

		''' <summary>
		''' Separate from Employees.
		''' </summary>
		Friend _EmployeesforMatchingGiftPlan As CALNENIX.API.CustomerInfo.ICustomers
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property EmployeesforMatchingGiftPlan As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.CustomerInfo.ICustomer.EmployeesforMatchingGiftPlan
			Get
				' Returns Nothing until assigned.
				Return _EmployeesforMatchingGiftPlan
			End Get
		End Property

		''' <summary>
		''' Separate from PrimaryEmployer.
		''' </summary>
		Friend _MatchingGiftPlanPrimaryEmployer As CALNENIX.API.CustomerInfo.ICustomer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property MatchingGiftPlanPrimaryEmployer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.MatchingGiftPlanPrimaryEmployer
			Get
				' Returns Nothing until assigned.
				Return _MatchingGiftPlanPrimaryEmployer
			End Get
		End Property

		''' <summary>
		''' A string held apart from the Alert object read through Getter.
		''' </summary>
		Friend _CustomerAlertMessage As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerAlertMessage As String Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerAlertMessage
			Get
				' Returns "" until assigned.
				Return _CustomerAlertMessage
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property Alert As CALNENIX.API.CustomerInfo.ICustomerAlert Implements CALNENIX.API.CustomerInfo.ICustomer.Alert
			Get
				' Read on each call.
				Return CType(Getter("Alert"), CALNENIX.API.CustomerInfo.ICustomerAlert)
			End Get
		End Property

		''' <summary>
		''' Me.Getter is the same member the other properties call as Getter.
		''' </summary>
		Public Overridable ReadOnly Property AbstractSubmissions As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AbstractSubmissions
			Get
				' Read on each call.
				Return CType(Me.Getter("AbstractSubmissions"), CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter with Me, like AbstractSubmissions.
		''' </summary>
		Public Overridable ReadOnly Property AbstractReviewerSubmissions As CALNENIX.API.AbstractInfo.IAbstractReviewerSubmissionsViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AbstractReviewerSubmissions
			Get
				' Read on each call.
				Return CType(Me.Getter("AbstractReviewerSubmissions"), CALNENIX.API.AbstractInfo.IAbstractReviewerSubmissionsViewList)
			End Get
		End Property

		''' <summary>
		''' Independent of DefaultLanguageCode; neither is checked against the other.
		''' </summary>
		Friend _PreferredLanguageCodeList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property PreferredLanguageCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.PreferredLanguageCodeList
			Get
				' Returns Nothing until assigned.
				Return _PreferredLanguageCodeList
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICodeList)
				' Held only in the field.
				_PreferredLanguageCodeList = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerBalance As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerBalance
			Get
				' Read on each call.
				Return CType(Getter("CustomerBalance"), CALNENIX.API.CustomerInfo.ICustomerBalanceInfo)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerScore As CALNENIX.API.CustomerInfo.ICustomerScoreInfo Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerScore
			Get
				' Read on each call.
				Return CType(Getter("CustomerScore"), CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _SSOWebUserID As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property SSOWebUserID As String Implements CALNENIX.API.CustomerInfo.ICustomer.SSOWebUserID
			Get
				' Returns "" until assigned.
				Return _SSOWebUserID
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _AffiliateManagementValue As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AffiliateManagementValue As String Implements CALNENIX.API.CustomerInfo.ICustomer.AffiliateManagementValue
			Get
				' Returns "" until assigned.
				Return _AffiliateManagementValue
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _AffiliateManagementCaption As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AffiliateManagementCaption As String Implements CALNENIX.API.CustomerInfo.ICustomer.AffiliateManagementCaption
			Get
				' Returns "" until assigned.
				Return _AffiliateManagementCaption
			End Get
		End Property

		''' <summary>
		''' Stored only, like CreateSSOLoginFlag and SSOCustomerTokenNeeded below.
		''' CreateSSOWebUserRecord throws here, so no token is produced in this class.
		''' </summary>
		Friend _WebCustomerRegistrationFlag As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property WebCustomerRegistrationFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.WebCustomerRegistrationFlag
			Get
				' Returns False until assigned.
				Return _WebCustomerRegistrationFlag
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_WebCustomerRegistrationFlag = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property WebBillMeUser As CALNENIX.API.WebInfo.IWebUserBillme Implements CALNENIX.API.CustomerInfo.ICustomer.WebBillMeUser
			Get
				' Read on each call.
				Return CType(Getter("WebBillMeUser"), CALNENIX.API.WebInfo.IWebUserBillme)
			End Get
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _CreateSSOLoginFlag As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property CreateSSOLoginFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateSSOLoginFlag
			Get
				' Returns False until assigned.
				Return _CreateSSOLoginFlag
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_CreateSSOLoginFlag = value
			End Set
		End Property

		''' <summary>
		''' Starts empty and holds whatever string is assigned; no format is checked here.
		''' </summary>
		Friend _SSOCustomerToken As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SSOCustomerToken As String Implements CALNENIX.API.CustomerInfo.ICustomer.SSOCustomerToken
			Get
				' Returns "" until assigned.
				Return _SSOCustomerToken
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_SSOCustomerToken = value
			End Set
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _CustomerQualifiesForMemberBenefit As Boolean
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerQualifiesForMemberBenefit As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerQualifiesForMemberBenefit
			Get
				' Returns False until assigned.
				Return _CustomerQualifiesForMemberBenefit
			End Get
		End Property

		''' <summary>
		''' Field-held helper object.
		''' </summary>
		Friend _CustomerHeaderHelper As CALNENIX.API.Core.ICustomerHeaderHelper
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CustomerHeaderHelper As CALNENIX.API.Core.ICustomerHeaderHelper Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerHeaderHelper
			Get
				' Returns Nothing until assigned.
				Return _CustomerHeaderHelper
			End Get
		End Property

		''' <summary>
		''' The read-only phone, email, social, fax, address and domain lists are set through Friend
		''' fields. SetFilterForReadonlyCommunicationList and ResetReadonlyCommunicationList throw
		''' in this class, so they do not alter them here.
		''' </summary>
		Friend _ReadonlyPhoneList As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlyPhoneList As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlyPhoneList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlyPhoneList
			End Get
		End Property

		''' <summary>
		''' Separate read-only list.
		''' </summary>
		Friend _ReadonlyEmailList As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlyEmailList As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlyEmailList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlyEmailList
			End Get
		End Property

		''' <summary>
		''' Separate read-only list.
		''' </summary>
		Friend _ReadonlySocialMediaList As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlySocialMediaList As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlySocialMediaList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlySocialMediaList
			End Get
		End Property

		''' <summary>
		''' Separate read-only list.
		''' </summary>
		Friend _ReadonlyFaxList As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlyFaxList As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlyFaxList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlyFaxList
			End Get
		End Property

		''' <summary>
		''' Separate from AddressDetails.
		''' </summary>
		Friend _ReadonlyAddressDetailList As CALNENIX.API.CustomerInfo.ICustomerAddressDetails
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlyAddressDetailList As CALNENIX.API.CustomerInfo.ICustomerAddressDetails Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlyAddressDetailList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlyAddressDetailList
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _PreferredCommMethodCodeGroup As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property PreferredCommMethodCodeGroup As String Implements CALNENIX.API.CustomerInfo.ICustomer.PreferredCommMethodCodeGroup
			Get
				' Returns "" until assigned.
				Return _PreferredCommMethodCodeGroup
			End Get
		End Property

		''' <summary>
		''' Separate from ParentCustomer.
		''' </summary>
		Friend _ParentCompany As CALNENIX.API.CustomerInfo.ICustomer
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ParentCompany As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomer.ParentCompany
			Get
				' Returns Nothing until assigned.
				Return _ParentCompany
			End Get
		End Property

		''' <summary>
		''' The All* membership lists are separate fields from MembershipsCurrent and its siblings;
		''' no list is built from another here.
		''' </summary>
		Friend _AllMembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllMembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AllMembershipsCurrent
			Get
				' Returns Nothing until assigned.
				Return _AllMembershipsCurrent
			End Get
		End Property

		''' <summary>
		''' Separate field.
		''' </summary>
		Friend _AllMembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllMembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AllMembershipsRecentlyExpired
			Get
				' Returns Nothing until assigned.
				Return _AllMembershipsRecentlyExpired
			End Get
		End Property

		''' <summary>
		''' Separate field.
		''' </summary>
		Friend _AllMembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllMembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AllMembershipsWithRenewalRequests
			Get
				' Returns Nothing until assigned.
				Return _AllMembershipsWithRenewalRequests
			End Get
		End Property

		''' <summary>
		''' SetCutomerActivitiesForDiffrentRoles throws here and does not fill this field.
		''' </summary>
		Friend _CutomerActivitiesForDiffrentRoles As CALNENIX.API.CustomerInfo.ICustomerActivities
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CutomerActivitiesForDiffrentRoles As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.CutomerActivitiesForDiffrentRoles
			Get
				' Returns Nothing until assigned.
				Return _CutomerActivitiesForDiffrentRoles
			End Get
		End Property

		''' <summary>
		''' Field-held code list.
		''' </summary>
		Friend _SubsystemList As CALNENIX.API.Core.ICodeList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property SubsystemList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CustomerInfo.ICustomer.SubsystemList
			Get
				' Returns Nothing until assigned.
				Return _SubsystemList
			End Get
		End Property

		''' <summary>
		''' A field separate from Certifications, which reads through Getter.
		''' </summary>
		Friend _AllCertifications As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllCertifications As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications Implements CALNENIX.API.CustomerInfo.ICustomer.AllCertifications
			Get
				' Returns Nothing until assigned.
				Return _AllCertifications
			End Get
		End Property

		''' <summary>
		''' HouseholdID, HouseholdName and HouseholdInfo are three independent fields; none is
		''' derived from the others here.
		''' </summary>
		Friend _HouseholdID As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property HouseholdID As String Implements CALNENIX.API.CustomerInfo.ICustomer.HouseholdID
			Get
				' Returns "" until assigned.
				Return _HouseholdID
			End Get
		End Property

		''' <summary>
		''' Starts as an empty string.
		''' </summary>
		Friend _HouseholdName As String = String.Empty
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property HouseholdName As String Implements CALNENIX.API.CustomerInfo.ICustomer.HouseholdName
			Get
				' Returns "" until assigned.
				Return _HouseholdName
			End Get
		End Property

		''' <summary>
		''' Field-held household object.
		''' </summary>
		Friend _HouseholdInfo As CALNENIX.API.CustomerInfo.ICustomerHousehold
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property HouseholdInfo As CALNENIX.API.CustomerInfo.ICustomerHousehold Implements CALNENIX.API.CustomerInfo.ICustomer.HouseholdInfo
			Get
				' Returns Nothing until assigned.
				Return _HouseholdInfo
			End Get
		End Property

		''' <summary>
		''' Hundred-and-sixteenth ordering name.
		''' </summary>
		Public Overridable Property IncludeInWebMobileDirectoryFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IncludeInWebMobileDirectoryFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("IncludeInWebMobileDirectoryFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written without changing IncludeInDirectoryFlag.
				Setter("IncludeInWebMobileDirectoryFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property Biography As CALNENIX.API.CustomerInfo.ICustomerBiography Implements CALNENIX.API.CustomerInfo.ICustomer.Biography
			Get
				' Read on each call.
				Return CType(Getter("Biography"), CALNENIX.API.CustomerInfo.ICustomerBiography)
			End Get
		End Property

		''' <summary>
		''' Holds a string verbatim; nothing in this class reads or runs it.
		''' </summary>
		Friend _AdditionalRequestCommand As String = String.Empty
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property AdditionalRequestCommand As String Implements CALNENIX.API.CustomerInfo.ICustomer.AdditionalRequestCommand
			Get
				' Returns "" until assigned.
				Return _AdditionalRequestCommand
			End Get
			Set(ByVal value As String)
				' Accepts Nothing.
				_AdditionalRequestCommand = value
			End Set
		End Property

		''' <summary>
		''' Mapped and named last but one in PropertyDescriptors.
		''' </summary>
		Public Overridable Property GuestCheckoutFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.GuestCheckoutFlag
			Get
				' An unset key reads as False.
				Return CType(Getter("GuestCheckoutFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Written on its own key.
				Setter("GuestCheckoutFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Separate read-only list.
		''' </summary>
		Friend _ReadonlyDomainList As CALNENIX.API.CustomerInfo.ICustomerCommunications
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property ReadonlyDomainList As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomer.ReadonlyDomainList
			Get
				' Returns Nothing until assigned.
				Return _ReadonlyDomainList
			End Get
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _SSOCustomerTokenNeeded As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SSOCustomerTokenNeeded As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.SSOCustomerTokenNeeded
			Get
				' Returns False until assigned.
				Return _SSOCustomerTokenNeeded
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_SSOCustomerTokenNeeded = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SocialScoreList As CALNENIX.API.CustomerInfo.ICustomerSocialScores Implements CALNENIX.API.CustomerInfo.ICustomer.SocialScoreList
			Get
				' Read on each call.
				Return CType(Getter("SocialScoreList"), CALNENIX.API.CustomerInfo.ICustomerSocialScores)
			End Get
		End Property

		''' <summary>
		''' Field-held object.
		''' </summary>
		Friend _CRM360ScoreMultiplier As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property CRM360ScoreMultiplier As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier Implements CALNENIX.API.CustomerInfo.ICustomer.CRM360ScoreMultiplier
			Get
				' Returns Nothing until assigned.
				Return _CRM360ScoreMultiplier
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property TaxExemptInfoList As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList Implements CALNENIX.API.CustomerInfo.ICustomer.TaxExemptInfoList
			Get
				' Read on each call.
				Return CType(Getter("TaxExemptInfoList"), CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerEFTInfo As CALNENIX.API.CustomerInfo.ICustomerEftInfoList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerEFTInfo
			Get
				' Read on each call.
				Return CType(Getter("CustomerEFTInfo"), CALNENIX.API.CustomerInfo.ICustomerEftInfoList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property OrderDetailEftPaymentRejectedList As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList Implements CALNENIX.API.CustomerInfo.ICustomer.OrderDetailEftPaymentRejectedList
			Get
				' Read on each call.
				Return CType(Getter("OrderDetailEftPaymentRejectedList"), CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList)
			End Get
		End Property

		''' <summary>
		''' Another ICustomerActivities read under its own key.
		''' </summary>
		Public Overridable ReadOnly Property AllEmpActivities As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.CustomerInfo.ICustomer.AllEmpActivities
			Get
				' Read on each call.
				Return CType(Getter("AllEmpActivities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property SavedCreditCards As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList Implements CALNENIX.API.CustomerInfo.ICustomer.SavedCreditCards
			Get
				' Read on each call.
				Return CType(Getter("SavedCreditCards"), CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList)
			End Get
		End Property

		''' <summary>
		''' Stored only; it does not change SavedCreditCards or CustomerCreditCardProfiles.
		''' </summary>
		Friend _SavedCreditCardRemoved As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SavedCreditCardRemoved As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.SavedCreditCardRemoved
			Get
				' Returns False until assigned.
				Return _SavedCreditCardRemoved
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_SavedCreditCardRemoved = value
			End Set
		End Property

		''' <summary>
		''' Starts as False.
		''' </summary>
		Friend _SSONewCustomerChoosePassword As Boolean
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SSONewCustomerChoosePassword As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.SSONewCustomerChoosePassword
			Get
				' Returns False until assigned.
				Return _SSONewCustomerChoosePassword
			End Get
			Set(ByVal value As Boolean)
				' Held only in the field.
				_SSONewCustomerChoosePassword = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property OrderDetailCCInfoList As CALNENIX.API.OrderInfo.IOrderDetailCCInfoList Implements CALNENIX.API.CustomerInfo.ICustomer.OrderDetailCCInfoList
			Get
				' Read on each call.
				Return CType(Getter("OrderDetailCCInfoList"), CALNENIX.API.OrderInfo.IOrderDetailCCInfoList)
			End Get
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property CustomerScoreRollup As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerScoreRollup
			Get
				' Read on each call.
				Return CType(Getter("CustomerScoreRollup"), CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo)
			End Get
		End Property

		''' <summary>
		''' The last name in the PropertyDescriptors ordering array; a new mapped property added
		''' after it must be added there too to keep its place.
		''' </summary>
		Public Overridable Property SalesforceExternalId As String Implements CALNENIX.API.CustomerInfo.ICustomer.SalesforceExternalId
			Get
				' Returns Nothing when unset.
				Return CType(Getter("SalesforceExternalId"), String)
			End Get
			Set(ByVal Value As String)
				' Any text is accepted.
				Setter("SalesforceExternalId", Value)
			End Set
		End Property

		''' <summary>
		''' A Long field defaulting to 0, not validated against Activities.
		''' </summary>
		Friend _SelectedActivityId As Long
		''' <summary>
		''' Publicly settable.
		''' </summary>
		Public Overridable Property SelectedActivityId As Long Implements CALNENIX.API.CustomerInfo.ICustomer.SelectedActivityId
			Get
				' Returns 0 until assigned.
				Return _SelectedActivityId
			End Get
			Set(ByVal value As Long)
				' Held only in the field.
				_SelectedActivityId = value
			End Set
		End Property

		''' <summary>
		''' Read through Getter.
		''' </summary>
		Public Overridable ReadOnly Property GDPRConsentOptInOptOut As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts Implements CALNENIX.API.CustomerInfo.ICustomer.GDPRConsentOptInOptOut
			Get
				' Read on each call.
				Return CType(Getter("GDPRConsentOptInOptOut"), CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts)
			End Get
		End Property

		''' <summary>
		''' AvailableCoupons and AllCoupons are separate fields from Coupons and UtilizedCoupons,
		''' which read through Getter.
		''' </summary>
		Friend _AvailableCoupons As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AvailableCoupons As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AvailableCoupons
			Get
				' Returns Nothing until assigned.
				Return _AvailableCoupons
			End Get
		End Property

		''' <summary>
		''' Separate field.
		''' </summary>
		Friend _AllCoupons As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
		''' <summary>
		''' Read-only from outside.
		''' </summary>
		Public Overridable ReadOnly Property AllCoupons As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList Implements CALNENIX.API.CustomerInfo.ICustomer.AllCoupons
			Get
				' Returns Nothing until assigned.
				Return _AllCoupons
			End Get
		End Property

#End Region


		''' <summary>
		''' Every method from here to PropertyDescriptors throws NotImplementedException in this
		''' class. Each one is Overridable, and the message tells the caller to use a method that
		''' supplies the body. A call through ICustomer on an object whose type does not override it
		''' compiles fine and fails only at run time.
		''' </summary>
		Public Overridable Function CreateDefaultAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.CreateDefaultAddress
			' Throws before doing any work, so no address is created and nothing is stored. An
			' override that calls MyBase.CreateDefaultAddress reaches this Throw.
			Throw New Global.System.NotImplementedException(" CreateDefaultAddress is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Although this is Protected, it still implements ICustomer.ComputeSearchName. Any caller
		''' holding an ICustomer reference can invoke it; only direct calls on a Customer reference
		''' are restricted by the access level.
		''' </summary>
		Protected Overridable Sub ComputeSearchName() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeSearchName
			' An override in a derived class replaces this Throw for both direct calls and calls
			' through ICustomer.
			Throw New Global.System.NotImplementedException(" ComputeSearchName is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Protected but implements an interface member, so it can be called through ICustomer like
		''' ComputeSearchName. In this class the call throws.
		''' </summary>
		Protected Overridable Sub ComputeLabelName() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeLabelName
			' An override replaces this Throw for calls through ICustomer as well.
			Throw New Global.System.NotImplementedException(" ComputeLabelName is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Protected yet reachable through ICustomer. Setting the name fields does not call it
		''' here, so FormalSalutation keeps whatever was last stored.
		''' </summary>
		Protected Overridable Sub ComputeFormalSalutation() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeFormalSalutation
			' An override replaces this Throw for calls through ICustomer as well.
			Throw New Global.System.NotImplementedException(" ComputeFormalSalutation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Protected yet reachable through ICustomer. LastFirstName has its own Setter, so it can
		''' be written directly without this method.
		''' </summary>
		Protected Overridable Sub ComputeLastFirstName() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeLastFirstName
			' An override replaces this Throw for calls through ICustomer as well.
			Throw New Global.System.NotImplementedException(" ComputeLastFirstName is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Takes the same four parameters as MergeCustomerMakeNewAddressPrimary, but implements a
		''' separate ICustomer member.
		''' </summary>
		Public Overridable Function MergeDuplicateCustomer(ByVal DuplicateMasterCustomerId As String, ByVal DuplicateSubCustomerId As Integer, ByVal DuplicateCustomerName As String, ByVal CalledFrom As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.MergeDuplicateCustomer
			' Throws before reading any argument, so callers get this exception and no Boolean
			' result.
			Throw New Global.System.NotImplementedException(" MergeDuplicateCustomer is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Optional default values are compiled into each call site. Callers through ICustomer get
		''' the defaults declared on the interface, not these. Changing a default here does not
		''' affect code already compiled against it.
		''' </summary>
		Public Overridable Function GetBestPriceForProduct(ByVal ParentProduct As String, ByVal ProductCode As String, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.GetBestPriceForProduct
			' Throws before Currency or IsForWeb is read, so the defaults make no difference here.
			Throw New Global.System.NotImplementedException(" GetBestPriceForProduct is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub GetSubscriptionFulfillmentIssuesForSubID(ByVal OrderNumber As String, ByVal SubIssueFulfillmentId As Long) Implements CALNENIX.API.CustomerInfo.ICustomer.GetSubscriptionFulfillmentIssuesForSubID
			' Throws before OrderNumber or SubIssueFulfillmentId is read.
			Throw New Global.System.NotImplementedException(" GetSubscriptionFulfillmentIssuesForSubID is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub GetSubscriptionFulfillmentOrder(ByVal OrderNumber As String) Implements CALNENIX.API.CustomerInfo.ICustomer.GetSubscriptionFulfillmentOrder
			' Throws before OrderNumber is read.
			Throw New Global.System.NotImplementedException(" GetSubscriptionFulfillmentOrder is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' An omitted BeginDate arrives as Date.MinValue (1/1/0001 00:00:00), which cannot be told
		''' apart from an explicit 1/1/0001.
		''' </summary>
		Public Overridable Function CreateRelationship(ByVal RelatedMasterCustomerId As String, ByVal RelatedSubCustomerId As Integer, ByVal RelationshipType As String, ByVal RelationshipCode As String, ByVal ReciprocalCode As String, Optional ByVal BeginDate As Date = Nothing, Optional ByVal IsNewCustomer As Boolean = False) As CALNENIX.API.CustomerInfo.ICustomerRelationship Implements CALNENIX.API.CustomerInfo.ICustomer.CreateRelationship
			' Throws before any argument is read, so no relationship is created and nothing is
			' returned.
			Throw New Global.System.NotImplementedException(" CreateRelationship is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub ResetSalutations() Implements CALNENIX.API.CustomerInfo.ICustomer.ResetSalutations
			' Throws; neither salutation is changed.
			Throw New Global.System.NotImplementedException(" ResetSalutations is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function PrintCustomerLabel() As String Implements CALNENIX.API.CustomerInfo.ICustomer.PrintCustomerLabel
			' Throws, so no label string is returned.
			Throw New Global.System.NotImplementedException(" PrintCustomerLabel is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Omitted optional strings arrive as Nothing, an omitted StartDate as Date.MinValue and an
		''' omitted IssuerNumber as 0. Each of these is indistinguishable from passing that value on
		''' purpose.
		''' </summary>
		Public Overridable Function CreateCreditCardOfRecord(ByVal ReceiptTypeCode As String, ByVal CreditCardNumber As String, ByVal ExpirationDate As Date, ByVal Name As String, Optional ByVal Address1 As String = Nothing, Optional ByVal City As String = Nothing, Optional ByVal State As String = Nothing, Optional ByVal PostalCode As String = Nothing, Optional ByVal CountryCode As String = Nothing, Optional ByVal StartDate As Date = Nothing, Optional ByVal IssuerNumber As Integer = 0) As CALNENIX.API.CustomerInfo.ICustomerCreditCard Implements CALNENIX.API.CustomerInfo.ICustomer.CreateCreditCardOfRecord
			' Throws before the card number or any other argument is read.
			Throw New Global.System.NotImplementedException(" CreateCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateRelatedDocument(ByVal DocumentCode As String, ByVal DocumentPath As String, ByVal DocumentName As String) As CALNENIX.API.CustomerInfo.ICustomerRelatedDocument Implements CALNENIX.API.CustomerInfo.ICustomer.CreateRelatedDocument
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" CreateRelatedDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteRelatedDocument(ByVal CustomerRelatedDocId As Long) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteRelatedDocument
			' Throws before CustomerRelatedDocId is read.
			Throw New Global.System.NotImplementedException(" DeleteRelatedDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteServerSideRelatedDocument() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteServerSideRelatedDocument
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" DeleteServerSideRelatedDocument is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteCustomerAddress(ByVal CusAddressId As Long, ByVal AddressType As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteCustomerAddress
			' Throws before CusAddressId or AddressType is read.
			Throw New Global.System.NotImplementedException(" DeleteCustomerAddress is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateActivityByUserID(ByVal CusActivityID As Long) As CALNENIX.API.CustomerInfo.ICustomerActivity Implements CALNENIX.API.CustomerInfo.ICustomer.CreateActivityByUserID
			' Throws before CusActivityID is read.
			Throw New Global.System.NotImplementedException(" CreateActivityByUserID is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Public, unlike the Protected name-computing methods above.
		''' </summary>
		Public Overridable Sub ComputeNameFields() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeNameFields
			' Throws; no name fields are computed.
			Throw New Global.System.NotImplementedException(" ComputeNameFields is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteVolunteerRecord() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteVolunteerRecord
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" DeleteVolunteerRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateVolunteerRecord() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateVolunteerRecord
			' Throws; VolunteerFlag is not changed.
			Throw New Global.System.NotImplementedException(" CreateVolunteerRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateAdvertiser() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateAdvertiser
			' Throws; AdvertiserFlag is not changed.
			Throw New Global.System.NotImplementedException(" CreateAdvertiser is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteAdvertiser() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteAdvertiser
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" DeleteAdvertiser is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateAgency() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateAgency
			' Throws; AdvertisingAgencyFlag is not changed.
			Throw New Global.System.NotImplementedException(" CreateAgency is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteAgency() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteAgency
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" DeleteAgency is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' One of three CustomerOrderHistories overloads, taking 7, 8 and 10 arguments. Each
		''' implements its own ICustomer member, and the argument count decides which one runs.
		''' </summary>
		Public Overridable Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerOrderHistories
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" CustomerOrderHistories is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The same arguments as the 7-argument overload plus Donation. It implements a separate
		''' ICustomer member, so an override of one overload leaves the other two throwing.
		''' </summary>
		Public Overridable Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerOrderHistories
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" CustomerOrderHistories is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub CreateSubsidaryRelationship(ByVal ParentMasterCustomerId As String, ByVal ParentSubCustomerId As Integer) Implements CALNENIX.API.CustomerInfo.ICustomer.CreateSubsidaryRelationship
			' Throws before either parent identifier is read.
			Throw New Global.System.NotImplementedException(" CreateSubsidaryRelationship is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateWebUserID(ByVal webUserIDFormat As String, ByVal eMailAddr As String) As String Implements CALNENIX.API.CustomerInfo.ICustomer.CreateWebUserID
			' Throws, so no ID string is produced.
			Throw New Global.System.NotImplementedException(" CreateWebUserID is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function MergeCustomerMakeNewAddressPrimary(ByVal DuplicateMasterCustomerId As String, ByVal DuplicateSubCustomerId As Integer, ByVal DuplicateCustomerName As String, ByVal CalledFrom As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.MergeCustomerMakeNewAddressPrimary
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" MergeCustomerMakeNewAddressPrimary is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' A Sub with no result; the IsDuplicateMatchCheckCompleteFlag property is not touched.
		''' </summary>
		Public Overridable Sub IsDuplicateMatchCheckComplete() Implements CALNENIX.API.CustomerInfo.ICustomer.IsDuplicateMatchCheckComplete
			' Throws before anything is done.
			Throw New Global.System.NotImplementedException(" IsDuplicateMatchCheckComplete is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub ComputeInformalSalutation() Implements CALNENIX.API.CustomerInfo.ICustomer.ComputeInformalSalutation
			' Throws; InformalSalutation is not changed.
			Throw New Global.System.NotImplementedException(" ComputeInformalSalutation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetDefaultFormalSalutationBeforeNameChanged() As String Implements CALNENIX.API.CustomerInfo.ICustomer.GetDefaultFormalSalutationBeforeNameChanged
			' Throws, so no default string is returned.
			Throw New Global.System.NotImplementedException(" GetDefaultFormalSalutationBeforeNameChanged is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetFamilySalutation(ByVal strFirstName As String, ByVal strLastName As String) As String Implements CALNENIX.API.CustomerInfo.ICustomer.GetFamilySalutation
			' Throws before either name argument is read.
			Throw New Global.System.NotImplementedException(" GetFamilySalutation is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub CreateSalutation(ByVal strSalutationType As String) Implements CALNENIX.API.CustomerInfo.ICustomer.CreateSalutation
			' Throws before strSalutationType is read.
			Throw New Global.System.NotImplementedException(" CreateSalutation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub UpdateSalutation(ByVal strSalutationType As String) Implements CALNENIX.API.CustomerInfo.ICustomer.UpdateSalutation
			' Throws before strSalutationType is read.
			Throw New Global.System.NotImplementedException(" UpdateSalutation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetPackagePrice(ByVal oProduct As CALNENIX.API.ProductInfo.IProduct, ByVal Currency As String, ByVal IsForWeb As Boolean) As Decimal Implements CALNENIX.API.CustomerInfo.ICustomer.GetPackagePrice
			' Throws before oProduct is read, so a Nothing product gives the same exception.
			Throw New Global.System.NotImplementedException(" GetPackagePrice is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function IsValidPrimaryRelation() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsValidPrimaryRelation
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" IsValidPrimaryRelation is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function IsCustomerNotSaved() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsCustomerNotSaved
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" IsCustomerNotSaved is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The first of three AddToBillToRegistrations overloads, taking 3, 2 and 1 arguments. Each
		''' implements a different ICustomer member, so each needs its own override.
		''' </summary>
		Public Overridable Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String, ByVal MapType As String) Implements CALNENIX.API.CustomerInfo.ICustomer.AddToBillToRegistrations
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" AddToBillToRegistrations is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' The two-argument overload. It does not forward to the three-argument one; each overload
		''' throws separately.
		''' </summary>
		Public Overridable Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String) Implements CALNENIX.API.CustomerInfo.ICustomer.AddToBillToRegistrations
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" AddToBillToRegistrations is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' The one-argument overload, separate from the other two. An override of a longer overload
		''' does not cover calls made with RegistrantIds alone.
		''' </summary>
		Public Overridable Sub AddToBillToRegistrations(ByVal RegistrantIds As String) Implements CALNENIX.API.CustomerInfo.ICustomer.AddToBillToRegistrations
			' Throws before RegistrantIds is read.
			Throw New Global.System.NotImplementedException(" AddToBillToRegistrations is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub RemoveBillToRegistrant(ByVal Registrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant) Implements CALNENIX.API.CustomerInfo.ICustomer.RemoveBillToRegistrant
			' Throws before Registrant is read.
			Throw New Global.System.NotImplementedException(" RemoveBillToRegistrant is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function IsSegmentationExistsForCommittee(ByVal ComMasterCustomerId As String, ByVal ComSubCustomerId As Integer) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsSegmentationExistsForCommittee
			' Throws before either committee identifier is read.
			Throw New Global.System.NotImplementedException(" IsSegmentationExistsForCommittee is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub RefreshCommitteeParticipation() Implements CALNENIX.API.CustomerInfo.ICustomer.RefreshCommitteeParticipation
			' Throws; CommitteeParticipation is not reloaded.
			Throw New Global.System.NotImplementedException(" RefreshCommitteeParticipation is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub AssignSalesTerritoryToCustomer() Implements CALNENIX.API.CustomerInfo.ICustomer.AssignSalesTerritoryToCustomer
			' Throws before anything is done.
			Throw New Global.System.NotImplementedException(" AssignSalesTerritoryToCustomer is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateFamilyRelationship(ByVal FamilyMasterCustomerId As String, ByVal FamilySubCustomerId As Integer, ByVal MemberIds As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateFamilyRelationship
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" CreateFamilyRelationship is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub UpdateFamilyRecordDetails(ByVal MemberIds As String) Implements CALNENIX.API.CustomerInfo.ICustomer.UpdateFamilyRecordDetails
			' Throws before MemberIds is read.
			Throw New Global.System.NotImplementedException(" UpdateFamilyRecordDetails is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function FamilyRecordExists(ByVal MemberIds As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.FamilyRecordExists
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" FamilyRecordExists is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function CreateEmployerRelationship() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateEmployerRelationship
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" CreateEmployerRelationship is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub ResetProperties() Implements CALNENIX.API.CustomerInfo.ICustomer.ResetProperties
			' Throws; no property is reset.
			Throw New Global.System.NotImplementedException(" ResetProperties is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' lngSubCustomerID is declared as an Integer.
		''' </summary>
		Public Overridable Function IsRegistered(ByVal strMasterCustomerId As String, ByVal lngSubCustomerID As Integer, ByVal lngFundEventDetailId As Long) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsRegistered
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" IsRegistered is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The registrant ID is a Long even though the parameter name starts with int.
		''' </summary>
		Public Overridable Function CreateRegistrationForFamilyMember(ByVal strWalkerRegistrants As String, ByVal intFundRaisingEventRegistrantId As Long) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.CreateRegistrationForFamilyMember
			' Throws before either argument is read.
			Throw New Global.System.NotImplementedException(" CreateRegistrationForFamilyMember is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function AlreadyRegisteredInWalk(ByVal strWalkName As String, ByVal strMasterCustomerId As String, ByVal lngSubCustomerID As Integer, ByVal lngFundEventDetailId As Long) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AlreadyRegisteredInWalk
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" AlreadyRegisteredInWalk is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Returns a DataTable, not a business-object collection. UpdatePostalCodeRange below takes
		''' no arguments.
		''' </summary>
		Public Overridable Function GetPostalCodeRange(ByVal Country As String, ByVal StartPostalCode As String, ByVal EndPostalCode As String) As System.Data.DataTable Implements CALNENIX.API.CustomerInfo.ICustomer.GetPostalCodeRange
			' Throws, so no DataTable is returned.
			Throw New Global.System.NotImplementedException(" GetPostalCodeRange is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub UpdatePostalCodeRange() Implements CALNENIX.API.CustomerInfo.ICustomer.UpdatePostalCodeRange
			' Throws before anything is done.
			Throw New Global.System.NotImplementedException(" UpdatePostalCodeRange is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetAddressDetailArray(ByVal AddressId As Long) As CALNENIX.API.Core.IBusinessObject() Implements CALNENIX.API.CustomerInfo.ICustomer.GetAddressDetailArray
			' Throws before AddressId is read.
			Throw New Global.System.NotImplementedException(" GetAddressDetailArray is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Takes the array produced by GetAddressDetailArray plus an address type code. Both throw
		''' in this class.
		''' </summary>
		Public Overridable Function GetAddressDetail(ByVal AddressDetailArray() As CALNENIX.API.Core.IBusinessObject, ByVal AddressTypeCode As String) As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.CustomerInfo.ICustomer.GetAddressDetail
			' Throws before the array or the type code is read.
			Throw New Global.System.NotImplementedException(" GetAddressDetail is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The 10-argument overload adds ProductType and EvaluateFNDSummaries. A derived class that
		''' overrides only this one still throws for the 7- and 8-argument calls.
		''' </summary>
		Public Overridable Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String, ByVal ProductType As String, ByVal EvaluateFNDSummaries As Boolean) As CALNENIX.API.OrderInfo.IOrderHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.CustomerOrderHistories
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" CustomerOrderHistories is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub AddConstituentRole(ByVal ConstituentRoleCode As String) Implements CALNENIX.API.CustomerInfo.ICustomer.AddConstituentRole
			' Throws before ConstituentRoleCode is read.
			Throw New Global.System.NotImplementedException(" AddConstituentRole is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub DeleteConstituentRole(ByVal ConstituentRoleId As Long) Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteConstituentRole
			' Throws before ConstituentRoleId is read.
			Throw New Global.System.NotImplementedException(" DeleteConstituentRole is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub AssignPrimaryFamilyContact(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements CALNENIX.API.CustomerInfo.ICustomer.AssignPrimaryFamilyContact
			' Throws before either identifier is read.
			Throw New Global.System.NotImplementedException(" AssignPrimaryFamilyContact is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub RemovePrimaryFamilyContact(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements CALNENIX.API.CustomerInfo.ICustomer.RemovePrimaryFamilyContact
			' Throws before either identifier is read.
			Throw New Global.System.NotImplementedException(" RemovePrimaryFamilyContact is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetEmployeeOrderHistories(ByVal FromDate As Date, ByVal ToDate As Date) As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryViewList Implements CALNENIX.API.CustomerInfo.ICustomer.GetEmployeeOrderHistories
			' Throws before either date is read.
			Throw New Global.System.NotImplementedException(" GetEmployeeOrderHistories is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetLatestInteractions(ByVal Refresh As Boolean, ByVal FillType As String) As System.Data.DataSet Implements CALNENIX.API.CustomerInfo.ICustomer.GetLatestInteractions
			' Throws, so no DataSet is returned.
			Throw New Global.System.NotImplementedException(" GetLatestInteractions is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub CreateSSOWebUserRecord() Implements CALNENIX.API.CustomerInfo.ICustomer.CreateSSOWebUserRecord
			' Throws before anything is done.
			Throw New Global.System.NotImplementedException(" CreateSSOWebUserRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' The return type is not qualified here, so SSOLoginManager resolves through the Imports
		''' at the top of the file.
		''' </summary>
		Public Overridable Function GetSSOLoginManager() As SSOLoginManager Implements CALNENIX.API.CustomerInfo.ICustomer.GetSSOLoginManager
			' Throws, so no SSOLoginManager is returned.
			Throw New Global.System.NotImplementedException(" GetSSOLoginManager is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetInvolvementInfo(ByVal Refresh As Boolean) As System.Data.DataSet Implements CALNENIX.API.CustomerInfo.ICustomer.GetInvolvementInfo
			' Throws before Refresh is read.
			Throw New Global.System.NotImplementedException(" GetInvolvementInfo is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub SetFilterForReadonlyCommunicationList(ByVal CommunicationMethodCode As String, ByVal IncludeInactiveRecords As Boolean) Implements CALNENIX.API.CustomerInfo.ICustomer.SetFilterForReadonlyCommunicationList
			' Throws before either argument is read.
			Throw New Global.System.NotImplementedException(" SetFilterForReadonlyCommunicationList is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function IsFilterSetForReadonlyCommunicationList(ByVal CommunicationMethodCode As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsFilterSetForReadonlyCommunicationList
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" IsFilterSetForReadonlyCommunicationList is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub ResetReadonlyCommunicationList(ByVal CommunicationMethodCode As String) Implements CALNENIX.API.CustomerInfo.ICustomer.ResetReadonlyCommunicationList
			' Throws before CommunicationMethodCode is read.
			Throw New Global.System.NotImplementedException(" ResetReadonlyCommunicationList is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetLastRefreshDateString() As String Implements CALNENIX.API.CustomerInfo.ICustomer.GetLastRefreshDateString
			' Throws, so no date string is returned.
			Throw New Global.System.NotImplementedException(" GetLastRefreshDateString is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function IsNameCredentialsValid(ByVal NameCredentials As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.IsNameCredentialsValid
			' Throws before NameCredentials is read.
			Throw New Global.System.NotImplementedException(" IsNameCredentialsValid is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The six arguments go in this order: four role Booleans, the representing flag, then a
		''' subsystem string.
		''' </summary>
		Public Overridable Sub SetCutomerActivitiesForDiffrentRoles(ByVal BiilTo As Boolean, ByVal PrimaryEmployer As Boolean, ByVal OnBehalfOf As Boolean, ByVal Refrenced As Boolean, ByVal RepresentingConstituent As Boolean, ByVal Subsystem As String) Implements CALNENIX.API.CustomerInfo.ICustomer.SetCutomerActivitiesForDiffrentRoles
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" SetCutomerActivitiesForDiffrentRoles is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Sub ReFetchActiveOrderBalance() Implements CALNENIX.API.CustomerInfo.ICustomer.ReFetchActiveOrderBalance
			' Throws; ActiveOrderBalance is not refreshed.
			Throw New Global.System.NotImplementedException(" ReFetchActiveOrderBalance is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function AddCreditCardOfRecord(ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AddCreditCardOfRecord
			' Throws before CreditCardInfo is read.
			Throw New Global.System.NotImplementedException(" AddCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function DeleteCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.DeleteCreditCardOfRecord
			' Throws before CustomerCreditCardProfileId is read.
			Throw New Global.System.NotImplementedException(" DeleteCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function UpdateCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.UpdateCreditCardOfRecord
			' Throws before either argument is read.
			Throw New Global.System.NotImplementedException(" UpdateCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' This overload and the one below implement two different ICustomer members. Callers that
		''' pass receipt types reach this one.
		''' </summary>
		Public Overridable Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard, ByVal OldReceiptType As String, ByVal NewReceiptType As String) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.ReplaceCreditCard
			' Throws before any argument is read.
			Throw New Global.System.NotImplementedException(" ReplaceCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' The two-argument ReplaceCreditCard. It has no receipt-type parameters and does not call
		''' the four-argument overload.
		''' </summary>
		Public Overridable Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.ReplaceCreditCard
			' Throws before either argument is read.
			Throw New Global.System.NotImplementedException(" ReplaceCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetSavedCreditCardStringForChooser(ByVal ToUseInReceipt As Boolean) As String Implements CALNENIX.API.CustomerInfo.ICustomer.GetSavedCreditCardStringForChooser
			' Throws before ToUseInReceipt is read.
			Throw New Global.System.NotImplementedException(" GetSavedCreditCardStringForChooser is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function GetPotentialOneClickDuplicateCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomer.GetPotentialOneClickDuplicateCustomer
			' Throws, so no string is returned.
			Throw New Global.System.NotImplementedException(" GetPotentialOneClickDuplicateCustomer is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Implements its own ICustomer member.
		''' </summary>
		Public Overridable Function AutoPopulateInterestAreaOptIns() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomer.AutoPopulateInterestAreaOptIns
			' Throws, so callers get no Boolean result.
			Throw New Global.System.NotImplementedException(" AutoPopulateInterestAreaOptIns is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Shared, so it can describe the type without an instance. Overloads hides a base member
		''' only when the name and signature both match, and leaves any other overloads visible.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Only properties carrying Bindable(True) pass this filter. A property without that
			' attribute never appears in the result, even if its name is in the ordering list
			' below.
			Dim Filter As System.Attribute() = New Attribute() {New Global.System.ComponentModel.BindableAttribute(True)}
			' Descriptors come from whatever type App.GetAPITypeForInterface returns for
			' ICustomer, not from GetType(Customer). If that call returns a type derived from
			' Customer, its properties are the ones described here.
			Dim ThePropertyDescriptors As Global.System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomer)), Filter)
			' Sort returns a new collection and leaves the one from TypeCache untouched. Names in
			' this array come first, in the order given, each matched to a descriptor by exact
			' name. A name with no matching descriptor is passed over, and descriptors not named
			' here follow after the listed ones. The array holds only the Getter/Setter-backed
			' properties; no String view of a code field and no field-backed member from the
			' region above is named, so any of those that pass the Bindable filter land after the
			' listed ones.
			Return ThePropertyDescriptors.Sort(New String() {"MasterCustomerId", "SubCustomerId", "OrganizationId", "OrganizationUnitId", "RecordType", "SearchName", "LabelName", "CanPlaceOrderFlag", "BillPrimaryAccountFlag", "FirstName", "MiddleName", "LastName", "NameCredentials", "Nickname", "FormalSalutation", "InformalSalutation", "CustomerClassCode", "CustomerStatusCode", "CustomerStatusDate", "AllowFaxFlag", "AllowEmailFlag", "AllowPhoneFlag", "AllowLabelSalesFlag", "AllowSolicitationFlag", "AllowInternalMailFlag", "SolicitationRemovalDate", "TaxableFlag", "FederalTaxId", "VATId", "TaxExemptId", "Ssn", "GenderCode", "BirthDate", "EthnicityCode", "AnnualIncomeRangeCode", "JobFunctionCode", "RevenueRangeCode", "StaffRangeCode", "FoundationFlag", "FundRaisingMatchingFlag", "FundRaisingMatchingPercent", "FundRaisingMatchingLimit", "EnforceCommitteeStructureFlag", "NotADuplicateFlag", "MergedToMasterCustomer", "MergedToSubCustomer", "ExhibitorFlag", "VipCommitteePriority", "HomePhone", "WorkPhone", "PrimaryPhone", "PrimaryFax", "PrimaryEmailAddress", "PrimaryUrl", "PrimaryJobTitle", "PrimaryPhoneLocationCode", "PrimaryEmailLocationCode", "PrimaryFaxLocationCode", "PublishPrimaryFaxFlag", "PublishPrimaryPhoneFlag", "PublishPrimaryEmailFlag", "PublishHomePhoneFlag", "PublishWorkPhoneFlag", "DefaultLanguageCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ImageId", "BillPrimaryEmployerFlag", "LastFirstName", "TranscriptCountryCode", "OriginalCustomerAddressId", "OriginalCustomerAddressTypeCode", "WebSegmentCreationFlag", "SegmentRuleCode", "SegmentQualifier1", "SegmentQualifier2", "PreferredCommMethodCode", "SegmentDescription", "NamePrefix", "NameSuffix", "PrimaryContactMasterCustomerId", "PrimaryContactSubCustomerId", "ShortNameCode", "OfficialCommitteeFlag", "TranscriptStateCode", "CanCreateSegmentsFlag", "IncludeInDirectoryFlag", "COMSubgroupMasterID", "COMSubgroupSubID", "VolunteerFlag", "AdvertiserFlag", "AdvertisingAgencyFlag", "BpaTitleOnlyFlag", "ProspectId", "ListCode", "PotentialDuplicateReviewFlag", "DuplicateReason", "DuplicateMatchProbability", "OriginalOrganizationId", "OriginalOrganizationUnitId", "OriginalSourceCode", "AllowSystemNotificationFlag", "MaritalStatusCode", "SpouseFirstName", "AllowAdvocacyFlag", "CurrencyCode", "PrimarySearchGroup", "PrimarySearchGroupOverrideFlag", "FamilyFlag", "NameCredentialsDesc", "PrimaryFamilyContactMasterCustomerId", "PrimaryFamilyContactSubCustomerId", "IncludeInWebMobileDirectoryFlag", "GuestCheckoutFlag", "SalesforceExternalId"})
		End Function

	End Class

End Namespace
