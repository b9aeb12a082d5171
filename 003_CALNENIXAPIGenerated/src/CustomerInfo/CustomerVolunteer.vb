' Defines a serializable volunteer record for a customer that implements ICustomerVolunteer on top
' of BusinessObject, and it keeps most of its values in the base class's named field store. Each
' such property reads through Getter with a field name and casts the result, and each writable one
' passes the value to Setter under the same name, so those strings must match the names the base
' class knows and the names PropertyDescriptors orders. Code-valued fields come in pairs: an ICode
' property, and a String twin whose setter looks the text up in the current code's List and
' assigns the resulting code object back through the ICode property. The manager name and the
' termination date and comments are held in Friend fields of this class instead of the field
' store. PropertyDescriptors returns the bindable properties of the API type mapped to
' ICustomerVolunteer in a fixed display order.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
	''' <summary>
	''' Marked Serializable so instances can go through .NET runtime serialization, and the
	''' Description attribute gives component-model consumers the display text "Customer Volunteer".
	''' </summary>
	<System.Serializable()> _
	<Description("Customer Volunteer")> _
	Public Class CustomerVolunteer
	  Inherits BusinessObject
	  Implements ICustomerVolunteer
	

#Region " Constructors "

		''' <summary>
		''' Creates an instance with no container, row or schema, and does nothing beyond the
		''' implicit parameterless base constructor call.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Hands the owning collection to BusinessObject, which records whatever link the base
		''' keeps; no field values are set here.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Hands both the owning collection and the source DataRow to BusinessObject, so the
		''' initial field values come from whatever the base class does with that row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Passes the schema straight to the matching base constructor; this class adds no setup of
		''' its own for this path.
		''' </summary>
		Public Sub New(Schema as ISchema)
			MyBase.new(Schema)
		End Sub

		''' <summary>
		''' Has the signature that .NET runtime serialization uses when it rebuilds an object, and
		''' passes the stored SerializationInfo and context unchanged to the base constructor.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub


#End Region

#Region " Business Methods "

		''' <summary>
		''' Reports CustomerVolunteers as the collection type for this object; keep it in step with
		''' that class if either is renamed.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(CustomerVolunteers)
			End Get
		End Property

		''' <summary>
		''' The plain properties here share one pattern: Getter looks up the value by field name and
		''' CType converts it, and Setter stores a new value under the same name. A misspelled name
		''' string would go to a different field than the property suggests, so rename the string
		''' and the descriptor entry together.
		''' </summary>
		Public Overridable Property OrganizationId As String _
			Implements ICustomerVolunteer.OrganizationId
    	Get
      		Return CType(Getter("OrganizationId"),String)
    	End Get
    	Set(Value as String)
      		Setter("OrganizationId", Value)
    	End Set
  		End Property

		Public Overridable Property OrganizationUnitId As String _
			Implements ICustomerVolunteer.OrganizationUnitId
    	Get
      		Return CType(Getter("OrganizationUnitId"),String)
    	End Get
    	Set(Value as String)
      		Setter("OrganizationUnitId", Value)
    	End Set
  		End Property

		Public Overridable Property MasterCustomerId As String _
			Implements ICustomerVolunteer.MasterCustomerId
    	Get
      		Return CType(Getter("MasterCustomerId"),String)
    	End Get
    	Set(Value as String)
      		Setter("MasterCustomerId", Value)
    	End Set
  		End Property

		''' <summary>
		''' CType turns a Nothing value into 0 for Integer, so an unset sub-id and an explicit 0
		''' cannot be told apart through this property.
		''' </summary>
		Public Overridable Property SubCustomerId As Integer _
			Implements ICustomerVolunteer.SubCustomerId
    	Get
      		Return CType(Getter("SubCustomerId"),Integer)
    	End Get
    	Set(Value as Integer)
      		Setter("SubCustomerId", Value)
    	End Set
  		End Property

		''' <summary>
		''' A Nothing value from Getter converts to the default Date (midnight, 1 January of year
		''' 1), so callers should treat that value as "not set" rather than a real interview date.
		''' </summary>
		Public Overridable Property InterviewDate As Date _
			Implements ICustomerVolunteer.InterviewDate
    	Get
      		Return CType(Getter("InterviewDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("InterviewDate", Value)
    	End Set
  		End Property

		''' <summary>
		''' Stored independently of InterviewDate; no code in this class checks the order of the two
		''' dates.
		''' </summary>
		Public Overridable Property ApplicationDate As Date _
			Implements ICustomerVolunteer.ApplicationDate
    	Get
      		Return CType(Getter("ApplicationDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("ApplicationDate", Value)
    	End Set
  		End Property

		''' <summary>
		''' Returns the stored code object cast to ICode; the setter stores the ICode instance as
		''' given, with no lookup or validation in this class.
		''' </summary>
		Public Overridable Property VolunteerTypeCode as ICode _
			Implements ICustomerVolunteer.VolunteerTypeCode
		Get
      		Return CType(Getter("VolunteerTypeCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerTypeCode", Value)
    	End Set
  		End Property

		''' <summary>
		''' The String twin reads the same field name as VolunteerTypeCode but passes true as
		''' Getter's second argument and casts the result to String, so both views come from one
		''' stored field.
		''' </summary>
		Public Property VolunteerTypeCodeString as String _
			Implements ICustomerVolunteer.VolunteerTypeCodeString
		Get
      		Return CType(Getter("VolunteerTypeCode",true),String)
    	End Get
    	Set(Value as String)
			  ' Reads the current VolunteerTypeCode, indexes its List with the new text, converts
			  ' the match with ToCodeObject and assigns it back through the ICode property. This
			  ' needs a current code object to reach its List; the String setters of the other
			  ' code fields below follow the same steps with their own field.
			  VolunteerTypeCode = VolunteerTypeCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property VolunteerClassCode as ICode _
			Implements ICustomerVolunteer.VolunteerClassCode
		Get
      		Return CType(Getter("VolunteerClassCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerClassCode", Value)
    	End Set
  		End Property

		Public Property VolunteerClassCodeString as String _
			Implements ICustomerVolunteer.VolunteerClassCodeString
		Get
      		Return CType(Getter("VolunteerClassCode",true),String)
    	End Get
    	Set(Value as String)
			  ' Going through the VolunteerClassCode property rather than Setter directly means
			  ' any override of that Overridable property also runs when the text form is set.
			  VolunteerClassCode = VolunteerClassCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property VolunteerReasonCode as ICode _
			Implements ICustomerVolunteer.VolunteerReasonCode
		Get
      		Return CType(Getter("VolunteerReasonCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerReasonCode", Value)
    	End Set
  		End Property

		Public Property VolunteerReasonCodeString as String _
			Implements ICustomerVolunteer.VolunteerReasonCodeString
		Get
      		Return CType(Getter("VolunteerReasonCode",true),String)
    	End Get
    	Set(Value as String)
			  VolunteerReasonCode = VolunteerReasonCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' Same ICode pattern as the fields above; the field name SecurityLevelCode is shared with
		''' its String twin and with the descriptor list.
		''' </summary>
		Public Overridable Property SecurityLevelCode as ICode _
			Implements ICustomerVolunteer.SecurityLevelCode
		Get
      		Return CType(Getter("SecurityLevelCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("SecurityLevelCode", Value)
    	End Set
  		End Property

		Public Property SecurityLevelCodeString as String _
			Implements ICustomerVolunteer.SecurityLevelCodeString
		Get
      		Return CType(Getter("SecurityLevelCode",true),String)
    	End Get
    	Set(Value as String)
			  ' Text such as "A" is used as the key into SecurityLevelCode.List, and the object
			  ' ToCodeObject returns replaces the stored code.
			  SecurityLevelCode = SecurityLevelCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property VolunteerLevelCode as ICode _
			Implements ICustomerVolunteer.VolunteerLevelCode
		Get
      		Return CType(Getter("VolunteerLevelCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerLevelCode", Value)
    	End Set
  		End Property

		Public Property VolunteerLevelCodeString as String _
			Implements ICustomerVolunteer.VolunteerLevelCodeString
		Get
      		Return CType(Getter("VolunteerLevelCode",true),String)
    	End Get
    	Set(Value as String)
			  VolunteerLevelCode = VolunteerLevelCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' Stored separately from VolunteerLevelCode; nothing in this class updates this date when
		''' the level code changes, so callers that change the level set the date themselves.
		''' </summary>
		Public Overridable Property VolunteerLevelDate As Date _
			Implements ICustomerVolunteer.VolunteerLevelDate
    	Get
      		Return CType(Getter("VolunteerLevelDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("VolunteerLevelDate", Value)
    	End Set
  		End Property

		Public Overridable Property VolunteerStatusCode as ICode _
			Implements ICustomerVolunteer.VolunteerStatusCode
		Get
      		Return CType(Getter("VolunteerStatusCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerStatusCode", Value)
    	End Set
  		End Property

		Public Property VolunteerStatusCodeString as String _
			Implements ICustomerVolunteer.VolunteerStatusCodeString
		Get
      		Return CType(Getter("VolunteerStatusCode",true),String)
    	End Get
    	Set(Value as String)
			  VolunteerStatusCode = VolunteerStatusCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' Like VolunteerLevelDate, this date is written only by its own setter in this class, not
		''' by changes to VolunteerStatusCode.
		''' </summary>
		Public Overridable Property VolunteerStatusDate As Date _
			Implements ICustomerVolunteer.VolunteerStatusDate
    	Get
      		Return CType(Getter("VolunteerStatusDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("VolunteerStatusDate", Value)
    	End Set
  		End Property

		Public Overridable Property TerminationReasonCode as ICode _
			Implements ICustomerVolunteer.TerminationReasonCode
		Get
      		Return CType(Getter("TerminationReasonCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("TerminationReasonCode", Value)
    	End Set
  		End Property

		''' <summary>
		''' Its setter looks the text up in the current TerminationReasonCode's List, as the other
		''' String twins do; the termination date and comments further down are not part of the
		''' field store.
		''' </summary>
		Public Property TerminationReasonCodeString as String _
			Implements ICustomerVolunteer.TerminationReasonCodeString
		Get
      		Return CType(Getter("TerminationReasonCode",true),String)
    	End Get
    	Set(Value as String)
			  TerminationReasonCode = TerminationReasonCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property BestCallTimeCode as ICode _
			Implements ICustomerVolunteer.BestCallTimeCode
		Get
      		Return CType(Getter("BestCallTimeCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("BestCallTimeCode", Value)
    	End Set
  		End Property

		Public Property BestCallTimeCodeString as String _
			Implements ICustomerVolunteer.BestCallTimeCodeString
		Get
      		Return CType(Getter("BestCallTimeCode",true),String)
    	End Get
    	Set(Value as String)
			  BestCallTimeCode = BestCallTimeCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property VolunteerExperienceCode as ICode _
			Implements ICustomerVolunteer.VolunteerExperienceCode
		Get
      		Return CType(Getter("VolunteerExperienceCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerExperienceCode", Value)
    	End Set
  		End Property

		Public Property VolunteerExperienceCodeString as String _
			Implements ICustomerVolunteer.VolunteerExperienceCodeString
		Get
      		Return CType(Getter("VolunteerExperienceCode",true),String)
    	End Get
    	Set(Value as String)
			  VolunteerExperienceCode = VolunteerExperienceCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' Kept separate from VolunteerExperienceCode; this class ties no update of one to the
		''' other.
		''' </summary>
		Public Overridable Property ExperienceUpdateDate As Date _
			Implements ICustomerVolunteer.ExperienceUpdateDate
    	Get
      		Return CType(Getter("ExperienceUpdateDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("ExperienceUpdateDate", Value)
    	End Set
  		End Property

		Public Overridable Property VolunteerAvailabilityCode as ICode _
			Implements ICustomerVolunteer.VolunteerAvailabilityCode
		Get
      		Return CType(Getter("VolunteerAvailabilityCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("VolunteerAvailabilityCode", Value)
    	End Set
  		End Property

		''' <summary>
		''' Holds the text form of VolunteerAvailabilityCode; the fourteen day flags below are
		''' separate fields and are not derived from this code here.
		''' </summary>
		Public Property VolunteerAvailabilityCodeString as String _
			Implements ICustomerVolunteer.VolunteerAvailabilityCodeString
		Get
      		Return CType(Getter("VolunteerAvailabilityCode",true),String)
    	End Get
    	Set(Value as String)
			  VolunteerAvailabilityCode = VolunteerAvailabilityCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' One Boolean per weekday half: fourteen flags from Monday AM to Sunday PM, each stored
		''' under its own name. A Nothing value converts to False, so an unset slot reads the same
		''' as "not available".
		''' </summary>
		Public Overridable Property AvailableMondayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableMondayAmFlag
    	Get
      		Return CType(Getter("AvailableMondayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableMondayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableMondayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableMondayPmFlag
    	Get
      		Return CType(Getter("AvailableMondayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableMondayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableTuesdayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableTuesdayAmFlag
    	Get
      		Return CType(Getter("AvailableTuesdayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableTuesdayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableTuesdayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableTuesdayPmFlag
    	Get
      		Return CType(Getter("AvailableTuesdayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableTuesdayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableWednesdayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableWednesdayAmFlag
    	Get
      		Return CType(Getter("AvailableWednesdayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableWednesdayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableWednesdayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableWednesdayPmFlag
    	Get
      		Return CType(Getter("AvailableWednesdayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableWednesdayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableThursdayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableThursdayAmFlag
    	Get
      		Return CType(Getter("AvailableThursdayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableThursdayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableThursdayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableThursdayPmFlag
    	Get
      		Return CType(Getter("AvailableThursdayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableThursdayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableFridayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableFridayAmFlag
    	Get
      		Return CType(Getter("AvailableFridayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableFridayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableFridayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableFridayPmFlag
    	Get
      		Return CType(Getter("AvailableFridayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableFridayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableSaturdayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableSaturdayAmFlag
    	Get
      		Return CType(Getter("AvailableSaturdayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableSaturdayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableSaturdayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableSaturdayPmFlag
    	Get
      		Return CType(Getter("AvailableSaturdayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableSaturdayPmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableSundayAmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableSundayAmFlag
    	Get
      		Return CType(Getter("AvailableSundayAmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableSundayAmFlag", Value)
    	End Set
  		End Property

		Public Overridable Property AvailableSundayPmFlag As Boolean _
			Implements ICustomerVolunteer.AvailableSundayPmFlag
    	Get
      		Return CType(Getter("AvailableSundayPmFlag"),Boolean)
    	End Get
    	Set(Value as Boolean)
      		Setter("AvailableSundayPmFlag", Value)
    	End Set
  		End Property

		''' <summary>
		''' This id and RecruitedBySubCustomerId are stored as plain fields; the RecruitedBy
		''' customer object further down is read under a different name, and this class does not
		''' keep the two in step.
		''' </summary>
		Public Overridable Property RecruitedByMasterCustomerId As String _
			Implements ICustomerVolunteer.RecruitedByMasterCustomerId
    	Get
      		Return CType(Getter("RecruitedByMasterCustomerId"),String)
    	End Get
    	Set(Value as String)
      		Setter("RecruitedByMasterCustomerId", Value)
    	End Set
  		End Property

		''' <summary>
		''' An unset value reads as 0 after CType, like SubCustomerId.
		''' </summary>
		Public Overridable Property RecruitedBySubCustomerId As Integer _
			Implements ICustomerVolunteer.RecruitedBySubCustomerId
    	Get
      		Return CType(Getter("RecruitedBySubCustomerId"),Integer)
    	End Get
    	Set(Value as Integer)
      		Setter("RecruitedBySubCustomerId", Value)
    	End Set
  		End Property

		''' <summary>
		''' Stored as free text; this class applies no format or length check.
		''' </summary>
		Public Overridable Property DriversLicenseNumber As String _
			Implements ICustomerVolunteer.DriversLicenseNumber
    	Get
      		Return CType(Getter("DriversLicenseNumber"),String)
    	End Get
    	Set(Value as String)
      		Setter("DriversLicenseNumber", Value)
    	End Set
  		End Property

		Public Overridable Property PreferredVolunteerLocation As String _
			Implements ICustomerVolunteer.PreferredVolunteerLocation
    	Get
      		Return CType(Getter("PreferredVolunteerLocation"),String)
    	End Get
    	Set(Value as String)
      		Setter("PreferredVolunteerLocation", Value)
    	End Set
  		End Property

		Public Overridable Property LocationNotPreferred As String _
			Implements ICustomerVolunteer.LocationNotPreferred
    	Get
      		Return CType(Getter("LocationNotPreferred"),String)
    	End Get
    	Set(Value as String)
      		Setter("LocationNotPreferred", Value)
    	End Set
  		End Property

		Public Overridable Property VolunteerInitialBeginDate As Date _
			Implements ICustomerVolunteer.VolunteerInitialBeginDate
    	Get
      		Return CType(Getter("VolunteerInitialBeginDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("VolunteerInitialBeginDate", Value)
    	End Set
  		End Property

		''' <summary>
		''' Decimal hours with no range or sign check in this class; a Nothing value reads as 0.
		''' </summary>
		Public Overridable Property LifetimeVolunteerHours As Decimal _
			Implements ICustomerVolunteer.LifetimeVolunteerHours
    	Get
      		Return CType(Getter("LifetimeVolunteerHours"),Decimal)
    	End Get
    	Set(Value as Decimal)
      		Setter("LifetimeVolunteerHours", Value)
    	End Set
  		End Property

		''' <summary>
		''' Stored independently of LifetimeVolunteerHours; this class does not add one to the other
		''' or compare them.
		''' </summary>
		Public Overridable Property AnnualVolunteerHours As Decimal _
			Implements ICustomerVolunteer.AnnualVolunteerHours
    	Get
      		Return CType(Getter("AnnualVolunteerHours"),Decimal)
    	End Get
    	Set(Value as Decimal)
      		Setter("AnnualVolunteerHours", Value)
    	End Set
  		End Property

		''' <summary>
		''' Stored separately; this class does not set it when either hours field changes.
		''' </summary>
		Public Overridable Property VolunteerHoursUpdateDate As Date _
			Implements ICustomerVolunteer.VolunteerHoursUpdateDate
    	Get
      		Return CType(Getter("VolunteerHoursUpdateDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("VolunteerHoursUpdateDate", Value)
    	End Set
  		End Property

		Public Overridable Property LastVolunteerDate As Date _
			Implements ICustomerVolunteer.LastVolunteerDate
    	Get
      		Return CType(Getter("LastVolunteerDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("LastVolunteerDate", Value)
    	End Set
  		End Property

		Public Overridable Property HighestAnnualRecognitionCode as ICode _
			Implements ICustomerVolunteer.HighestAnnualRecognitionCode
		Get
      		Return CType(Getter("HighestAnnualRecognitionCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("HighestAnnualRecognitionCode", Value)
    	End Set
  		End Property

		Public Property HighestAnnualRecognitionCodeString as String _
			Implements ICustomerVolunteer.HighestAnnualRecognitionCodeString
		Get
      		Return CType(Getter("HighestAnnualRecognitionCode",true),String)
    	End Get
    	Set(Value as String)
			  ' Same lookup as the other String twins, using the current
			  ' HighestAnnualRecognitionCode's List to turn the text into a code object.
			  HighestAnnualRecognitionCode = HighestAnnualRecognitionCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property AnnualRecognitionAwardDate As Date _
			Implements ICustomerVolunteer.AnnualRecognitionAwardDate
    	Get
      		Return CType(Getter("AnnualRecognitionAwardDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("AnnualRecognitionAwardDate", Value)
    	End Set
  		End Property

		''' <summary>
		''' Stored separately from the annual recognition code; both have their own award dates.
		''' </summary>
		Public Overridable Property HighestLifetimeRecognitionCode as ICode _
			Implements ICustomerVolunteer.HighestLifetimeRecognitionCode
		Get
      		Return CType(Getter("HighestLifetimeRecognitionCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("HighestLifetimeRecognitionCode", Value)
    	End Set
  		End Property

		Public Property HighestLifetimeRecognitionCodeString as String _
			Implements ICustomerVolunteer.HighestLifetimeRecognitionCodeString
		Get
      		Return CType(Getter("HighestLifetimeRecognitionCode",true),String)
    	End Get
    	Set(Value as String)
			  HighestLifetimeRecognitionCode = HighestLifetimeRecognitionCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property LifetimeRecognitionAwardDate As Date _
			Implements ICustomerVolunteer.LifetimeRecognitionAwardDate
    	Get
      		Return CType(Getter("LifetimeRecognitionAwardDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("LifetimeRecognitionAwardDate", Value)
    	End Set
  		End Property

		Public Overridable Property CreationSourceCode as ICode _
			Implements ICustomerVolunteer.CreationSourceCode
		Get
      		Return CType(Getter("CreationSourceCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("CreationSourceCode", Value)
    	End Set
  		End Property

		Public Property CreationSourceCodeString as String _
			Implements ICustomerVolunteer.CreationSourceCodeString
		Get
      		Return CType(Getter("CreationSourceCode",true),String)
    	End Get
    	Set(Value as String)
			  CreationSourceCode = CreationSourceCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property PermissionLevelCode as ICode _
			Implements ICustomerVolunteer.PermissionLevelCode
		Get
      		Return CType(Getter("PermissionLevelCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("PermissionLevelCode", Value)
    	End Set
  		End Property

		Public Property PermissionLevelCodeString as String _
			Implements ICustomerVolunteer.PermissionLevelCodeString
		Get
      		Return CType(Getter("PermissionLevelCode",true),String)
    	End Get
    	Set(Value as String)
			  PermissionLevelCode = PermissionLevelCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		''' <summary>
		''' Free-text notes kept in the field store; unrelated to TerminationComments, which lives
		''' in a Friend field.
		''' </summary>
		Public Overridable Property Comments As String _
			Implements ICustomerVolunteer.Comments
    	Get
      		Return CType(Getter("Comments"),String)
    	End Get
    	Set(Value as String)
      		Setter("Comments", Value)
    	End Set
  		End Property

		''' <summary>
		''' Read-only here: this class has no way to write it, so the value comes only from whatever
		''' fills the base field store, such as a loaded row.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String _
			Implements ICustomerVolunteer.AddedBy
    	Get
      		Return CType(Getter("AddedBy"),String)
    	End Get
  		End Property

		''' <summary>
		''' Read-only like AddedBy; an unset value reads as the default Date.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date _
			Implements ICustomerVolunteer.AddedOn
    	Get
      		Return CType(Getter("AddedOn"),Date)
    	End Get
  		End Property

		Public Overridable ReadOnly Property ChangedBy As String _
			Implements ICustomerVolunteer.ChangedBy
    	Get
      		Return CType(Getter("ChangedBy"),String)
    	End Get
  		End Property

		Public Overridable ReadOnly Property ChangedOn As Date _
			Implements ICustomerVolunteer.ChangedOn
    	Get
      		Return CType(Getter("ChangedOn"),Date)
    	End Get
  		End Property

		''' <summary>
		''' Read-only Long taken from the field store; this class never changes it, so any
		''' concurrency check that uses it sits in other code.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long _
			Implements ICustomerVolunteer.ConcurrencyId
    	Get
      		Return CType(Getter("ConcurrencyId"),Long)
    	End Get
  		End Property

		''' <summary>
		''' Each child collection below is fetched by name through Getter and cast to its interface.
		''' None has a setter, so callers can work with the returned collection but cannot swap it
		''' for another through this type.
		''' </summary>
		Public Overridable ReadOnly Property JobAssignments As ICustomerVolunteerJobAssignments _
			Implements ICustomerVolunteer.JobAssignments
    	Get
      		Return CType(Getter("JobAssignments"),ICustomerVolunteerJobAssignments)
    	End Get
  		End Property

		Public Overridable ReadOnly Property QualifActivities As ICustomerVolunteerQualifActivities _
			Implements ICustomerVolunteer.QualifActivities
    	Get
      		Return CType(Getter("QualifActivities"),ICustomerVolunteerQualifActivities)
    	End Get
  		End Property

		Public Overridable ReadOnly Property References As ICustomerVolunteerReferences _
			Implements ICustomerVolunteer.References
    	Get
      		Return CType(Getter("References"),ICustomerVolunteerReferences)
    	End Get
  		End Property

		Public Overridable ReadOnly Property ServiceHistories As ICustomerVolunteerServiceHistories _
			Implements ICustomerVolunteer.ServiceHistories
    	Get
      		Return CType(Getter("ServiceHistories"),ICustomerVolunteerServiceHistories)
    	End Get
  		End Property

		Public Overridable ReadOnly Property Skills As ICustomerVolunteerSkills _
			Implements ICustomerVolunteer.Skills
    	Get
      		Return CType(Getter("Skills"),ICustomerVolunteerSkills)
    	End Get
  		End Property

		Public Overridable ReadOnly Property Interests As ICustomerVolunteerInterests _
			Implements ICustomerVolunteer.Interests
    	Get
      		Return CType(Getter("Interests"),ICustomerVolunteerInterests)
    	End Get
  		End Property

		''' <summary>
		''' Read-only customer object under the name RecruitedBy; it is a separate field from the
		''' two RecruitedBy id properties above.
		''' </summary>
		Public Overridable ReadOnly Property RecruitedBy As ICustomer _
			Implements ICustomerVolunteer.RecruitedBy
    	Get
      		Return CType(Getter("RecruitedBy"),ICustomer)
    	End Get
  		End Property
		
		''' <summary>
		''' Friend field, so other code in the same assembly can set it directly; it starts as an
		''' empty string and is not in the base field store.
		''' </summary>
		Friend _ManagerName As String = String.Empty
		''' <summary>
		''' Returns the Friend field as is; this class offers no setter, so the value changes only
		''' through direct writes to _ManagerName.
		''' </summary>
		Public Overridable ReadOnly Property ManagerName As String _
			Implements ICustomerVolunteer.ManagerName
			Get
				Return _ManagerName
			End Get
		End Property
  		
		''' <summary>
		''' Read-only customer object fetched under its own name, apart from the MasterCustomerId
		''' and SubCustomerId fields.
		''' </summary>
		Public Overridable ReadOnly Property VolunteerCustomerInfo As ICustomer _
			Implements ICustomerVolunteer.VolunteerCustomerInfo
    	Get
      		Return CType(Getter("VolunteerCustomerInfo"),ICustomer)
    	End Get
  		End Property

		''' <summary>
		''' Same ICode pattern; it and DriversLicenseExpirationDate are the last two names in the
		''' descriptor order below.
		''' </summary>
		Public Overridable Property DriversLicenseStateCode as ICode _
			Implements ICustomerVolunteer.DriversLicenseStateCode
		Get
      		Return CType(Getter("DriversLicenseStateCode"),ICode)
    	End Get
    	Set(Value as ICode)
      		Setter("DriversLicenseStateCode", Value)
    	End Set
  		End Property

		Public Property DriversLicenseStateCodeString as String _
			Implements ICustomerVolunteer.DriversLicenseStateCodeString
		Get
      		Return CType(Getter("DriversLicenseStateCode",true),String)
    	End Get
    	Set(Value as String)
			  ' Looks up the text in the current DriversLicenseStateCode's List and assigns the
			  ' result through the ICode property.
			  DriversLicenseStateCode = DriversLicenseStateCode.List(Value).ToCodeObject()
    	End Set
  		End Property

		Public Overridable Property DriversLicenseExpirationDate As Date _
			Implements ICustomerVolunteer.DriversLicenseExpirationDate
    	Get
      		Return CType(Getter("DriversLicenseExpirationDate"),Date)
    	End Get
    	Set(Value as Date)
      		Setter("DriversLicenseExpirationDate", Value)
    	End Set
  		End Property

		''' <summary>
		''' Friend backing field that starts at the default Date, so an untouched instance reports 1
		''' January of year 1 as its termination date.
		''' </summary>
		Friend _TerminationDate As Date
		''' <summary>
		''' Reads and writes only the Friend field; values set here bypass Getter and Setter, so
		''' this date is not in the base field store and is not among the names listed in
		''' PropertyDescriptors.
		''' </summary>
		Public Overridable Property TerminationDate As Date _
			Implements ICustomerVolunteer.TerminationDate
			Get
      		Return _TerminationDate
    	End Get
    	Set(Value as Date)
				_TerminationDate = Value
    	End Set
  		End Property
		
		''' <summary>
		''' Friend backing field that starts as an empty string rather than Nothing.
		''' </summary>
		Friend _TerminationComments As String = String.Empty
		''' <summary>
		''' Like TerminationDate, the setter writes only the field in this class, not the base field
		''' store.
		''' </summary>
		Public Overridable Property TerminationComments As String _
			Implements ICustomerVolunteer.TerminationComments
    	Get
      		Return _TerminationComments
    	End Get
    	Set(Value as String)
				_TerminationComments = Value
    	End Set
  		End Property
  		
  		''' <summary>
  		''' Read-only evaluations collection fetched by name and cast to its interface.
  		''' </summary>
  		Public Overridable ReadOnly Property Evaluations As ICustomerVolunteerEvaluations _
			Implements ICustomerVolunteer.Evaluations
    	Get
      		Return CType(Getter("Evaluations"),ICustomerVolunteerEvaluations)
    	End Get
  		End Property
  		
  		''' <summary>
  		''' A view list fetched under its own name and typed differently from JobAssignments, so the
  		''' two are separate fields and neither is built from the other here.
  		''' </summary>
  		Public Overridable ReadOnly Property VolunteerJobAssignments As ICustomerJobAssignmentViewList Implements ICustomerVolunteer.VolunteerJobAssignments
			Get
				Return CType(Getter("VolunteerJobAssignments"), ICustomerJobAssignmentViewList)
			End Get
		End Property

		''' <summary>
		''' This implementation raises NotImplementedException on every call and returns nothing;
		''' callers need a type that overrides this Overridable function to get a Boolean result.
		''' </summary>
		Public Overridable Function CreateVolunteerManagerRelationship(ManagerMasterCustomerId As String, ManagerSubCustomerId As Integer) As Boolean Implements ICustomerVolunteer.CreateVolunteerManagerRelationship
			Throw New NotImplementedException(" CreateVolunteerManagerRelationship is not implemeted in the generated layer.  Please use the base layer method.")			
		End Function
#End Region

#Region " Shared PropertyDescriptors "

		''' <summary>
		''' Builds the bindable property descriptors for the volunteer API type and returns them in
		''' a fixed order for data binding.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim attributes As Attribute() = Nothing
			' Declares indexes 0 to 56, so 57 names; adding a name means raising the upper bound
			' and keeping the indexes contiguous.
			Dim orderedProperties(56) As String
			' The order runs from the identifying fields through the codes, the day flags, the
			' hours and the recognition fields to the audit fields, and Sort applies it to the
			' returned descriptors.
			orderedProperties(0) = "OrganizationId"
			orderedProperties(1) = "OrganizationUnitId"
			orderedProperties(2) = "MasterCustomerId"
			orderedProperties(3) = "SubCustomerId"
			orderedProperties(4) = "InterviewDate"
			orderedProperties(5) = "ApplicationDate"
			orderedProperties(6) = "VolunteerTypeCode"
			orderedProperties(7) = "VolunteerClassCode"
			orderedProperties(8) = "VolunteerReasonCode"
			orderedProperties(9) = "SecurityLevelCode"
			orderedProperties(10) = "VolunteerLevelCode"
			orderedProperties(11) = "VolunteerLevelDate"
			orderedProperties(12) = "VolunteerStatusCode"
			orderedProperties(13) = "VolunteerStatusDate"
			orderedProperties(14) = "TerminationReasonCode"
			orderedProperties(15) = "BestCallTimeCode"
			orderedProperties(16) = "VolunteerExperienceCode"
			orderedProperties(17) = "ExperienceUpdateDate"
			orderedProperties(18) = "VolunteerAvailabilityCode"
			orderedProperties(19) = "AvailableMondayAmFlag"
			orderedProperties(20) = "AvailableMondayPmFlag"
			orderedProperties(21) = "AvailableTuesdayAmFlag"
			orderedProperties(22) = "AvailableTuesdayPmFlag"
			orderedProperties(23) = "AvailableWednesdayAmFlag"
			orderedProperties(24) = "AvailableWednesdayPmFlag"
			orderedProperties(25) = "AvailableThursdayAmFlag"
			orderedProperties(26) = "AvailableThursdayPmFlag"
			orderedProperties(27) = "AvailableFridayAmFlag"
			orderedProperties(28) = "AvailableFridayPmFlag"
			orderedProperties(29) = "AvailableSaturdayAmFlag"
			orderedProperties(30) = "AvailableSaturdayPmFlag"
			orderedProperties(31) = "AvailableSundayAmFlag"
			orderedProperties(32) = "AvailableSundayPmFlag"
			orderedProperties(33) = "RecruitedByMasterCustomerId"
			orderedProperties(34) = "RecruitedBySubCustomerId"
			orderedProperties(35) = "DriversLicenseNumber"
			orderedProperties(36) = "PreferredVolunteerLocation"
			orderedProperties(37) = "LocationNotPreferred"
			orderedProperties(38) = "VolunteerInitialBeginDate"
			orderedProperties(39) = "LifetimeVolunteerHours"
			orderedProperties(40) = "AnnualVolunteerHours"
			orderedProperties(41) = "VolunteerHoursUpdateDate"
			orderedProperties(42) = "LastVolunteerDate"
			orderedProperties(43) = "HighestAnnualRecognitionCode"
			orderedProperties(44) = "AnnualRecognitionAwardDate"
			orderedProperties(45) = "HighestLifetimeRecognitionCode"
			orderedProperties(46) = "LifetimeRecognitionAwardDate"
			orderedProperties(47) = "CreationSourceCode"
			orderedProperties(48) = "PermissionLevelCode"
			orderedProperties(49) = "Comments"
			orderedProperties(50) = "AddedBy"
			orderedProperties(51) = "AddedOn"
			orderedProperties(52) = "ChangedBy"
			orderedProperties(53) = "ChangedOn"
			' The audit fields (AddedBy, AddedOn, ChangedBy, ChangedOn, ConcurrencyId) sit after
			' Comments, with the two driver's licence fields at the very end.
			orderedProperties(54) = "ConcurrencyId"
			orderedProperties(55) = "DriversLicenseStateCode"
			orderedProperties(56) = "DriversLicenseExpirationDate"
			' Replaces the Nothing array with a single-element array so exactly one attribute,
			' Bindable(True), is passed to the lookup.
			ReDim attributes(0)
			attributes(0) = New System.ComponentModel.BindableAttribute(TRUE)
			' Resolves the API type mapped to ICustomerVolunteer and asks App.TypeCache for its
			' properties, passing the Bindable attribute array along.
			Dim Properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerVolunteer)), attributes) 
			' PropertyDescriptorCollection.Sort returns a new collection ordered by the given
			' names first; descriptors whose names are not in the list, such as the String code
			' twins if present, come after them in default order.
			Return Properties.Sort(orderedProperties)
		End Function

#End Region

End Class
End Namespace
