' Exposes one meeting product record as a business object whose properties are nearly all
' read-only. Each property reads a field through the inherited Getter, using the property's own
' name as the field name. The two writable properties send values back through Setter under the
' same name. Each ICode property also has a String twin that reads the same field with an extra
' True argument. The same names are listed again in PropertyDescriptors to fix the binding order,
' so a rename has to be made in the property, the field string and that list together.
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo

	''' <summary>
	''' Serializable lets instances pass through .NET runtime serialization, which pairs with the
	''' SerializationInfo constructor below; the Description text is what component-model tools show
	''' as this type's display description.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Meeting Product View")> _
	Public Class MeetingProductView
        Inherits Core.BusinessObject
        Implements CALNENIX.API.MeetingInfo.IMeetingProductView

		''' <summary>
		''' With an empty body, VB still calls the base class's parameterless constructor
		''' implicitly, so an instance built this way has whatever default state the base gives it
		''' and no container, row or schema.
		''' </summary>
		Public Sub New()
			' Do not remove
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Passing Nothing for the row ties the object to its owning collection without giving
			' it a backing DataRow yet.
			MyBase.New(Container, Nothing)
			' Do not remove
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			' Use this overload when wrapping an existing row: both the owning collection and the
			' DataRow are handed to the base class unchanged.
			MyBase.New(Container, Row)
			' Do not remove
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			' Builds the object from a schema alone; no container or row is passed, so neither is
			' set by this overload.
			MyBase.New(Schema)
			' Do not remove
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
		   ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization of a type that stores its own state goes through this exact
			' signature, so removing it or changing its parameters breaks rebuilding objects from
			' a serialized stream.
			MyBase.New(info, context)
			' Do not remove
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Names the collection type that holds these objects; if MeetingProductViewList is
				' renamed or replaced, this line has to follow it.
				Return GetType(MeetingProductViewList)
			End Get
		End Property

#Region "Implementation of IMeetingProductView"

		''' <summary>
		''' The string passed to Getter is the field name and must match the property name exactly,
		''' since PropertyDescriptors lists the same text; a mistyped name still compiles, so only
		''' running the code reveals the mismatch.
		''' </summary>
		Public Overridable ReadOnly Property ProductId As Long Implements IMeetingProductView.ProductId
			Get
				Return Getter(Of Long)("ProductId")
			End Get
		End Property

		Public Overridable ReadOnly Property OrganizationId As String Implements IMeetingProductView.OrganizationId
			Get
				Return Getter(Of String)("OrganizationId")
			End Get
		End Property

		Public Overridable ReadOnly Property OrganizationUnitId As String Implements IMeetingProductView.OrganizationUnitId
			Get
				Return Getter(Of String)("OrganizationUnitId")
			End Get
		End Property

		Public Overridable ReadOnly Property ParentProduct As String Implements IMeetingProductView.ParentProduct
			Get
				Return Getter(Of String)("ParentProduct")
			End Get
		End Property

		Public Overridable ReadOnly Property ProductCode As String Implements IMeetingProductView.ProductCode
			Get
				Return Getter(Of String)("ProductCode")
			End Get
		End Property

		Public Overridable ReadOnly Property Subsystem As String Implements IMeetingProductView.Subsystem
			Get
				Return Getter(Of String)("Subsystem")
			End Get
		End Property

		Public Overridable ReadOnly Property ShortName As String Implements IMeetingProductView.ShortName
			Get
				Return Getter(Of String)("ShortName")
			End Get
		End Property

		Public Overridable ReadOnly Property LongName As String Implements IMeetingProductView.LongName
			Get
				Return Getter(Of String)("LongName")
			End Get
		End Property

		''' <summary>
		''' Flags come back as Boolean straight from Getter, with no conversion or default applied
		''' in this class.
		''' </summary>
		Public Overridable ReadOnly Property MasterProductFlag As Boolean Implements IMeetingProductView.MasterProductFlag
			Get
				Return Getter(Of Boolean)("MasterProductFlag")
			End Get
		End Property

		''' <summary>
		''' ICode fields come in pairs: this property returns the code as an ICode, and the matching
		''' CodeString property below reads the same field name as a String, passing True as a
		''' second argument.
		''' </summary>
		Public Overridable ReadOnly Property ProductTypeCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.ProductTypeCode
			Get
				Return Getter(Of Core.ICode)("ProductTypeCode")
			End Get
		End Property

		''' <summary>
		''' Not Overridable and not part of IMeetingProductView, so it is reachable only through the
		''' class type, and it is absent from the names sorted in PropertyDescriptors.
		''' </summary>
		Public ReadOnly Property ProductTypeCodeString As String
			Get
				Return Getter(Of String)("ProductTypeCode", True)
			End Get
		End Property
		''' <summary>
		''' Same pattern as ProductTypeCode: an ICode here and a String twin just below, both read
		''' from the field named PricingMethodCode.
		''' </summary>
		Public Overridable ReadOnly Property PricingMethodCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.PricingMethodCode
			Get
				Return Getter(Of Core.ICode)("PricingMethodCode")
			End Get
		End Property

		Public ReadOnly Property PricingMethodCodeString As String
			Get
				Return Getter(Of String)("PricingMethodCode", True)
			End Get
		End Property
		''' <summary>
		''' The Decimal is returned as stored; nothing here scales or range-checks it, so the
		''' meaning of a value such as 10 depends on how the field itself is kept.
		''' </summary>
		Public Overridable ReadOnly Property PackageDiscountPercent As Decimal Implements IMeetingProductView.PackageDiscountPercent
			Get
				Return Getter(Of Decimal)("PackageDiscountPercent")
			End Get
		End Property

		Public Overridable ReadOnly Property ProductClassCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.ProductClassCode
			Get
				Return Getter(Of Core.ICode)("ProductClassCode")
			End Get
		End Property

		Public ReadOnly Property ProductClassCodeString As String
			Get
				Return Getter(Of String)("ProductClassCode", True)
			End Get
		End Property
		''' <summary>
		''' ProductStatusCode and ProductStatusDate are independent reads; this class does not keep
		''' them consistent with each other.
		''' </summary>
		Public Overridable ReadOnly Property ProductStatusCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.ProductStatusCode
			Get
				Return Getter(Of Core.ICode)("ProductStatusCode")
			End Get
		End Property

		Public ReadOnly Property ProductStatusCodeString As String
			Get
				Return Getter(Of String)("ProductStatusCode", True)
			End Get
		End Property
		''' <summary>
		''' Date is a value type, so this property can never hand back a null; whatever Getter
		''' yields for an empty field arrives as an ordinary Date value.
		''' </summary>
		Public Overridable ReadOnly Property ProductStatusDate As Date Implements IMeetingProductView.ProductStatusDate
			Get
				Return Getter(Of Date)("ProductStatusDate")
			End Get
		End Property

		''' <summary>
		''' UnitOfMeasureCode and QuantityPerUnit are separate reads; no arithmetic combines them
		''' here.
		''' </summary>
		Public Overridable ReadOnly Property UnitOfMeasureCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.UnitOfMeasureCode
			Get
				Return Getter(Of Core.ICode)("UnitOfMeasureCode")
			End Get
		End Property

		Public ReadOnly Property UnitOfMeasureCodeString As String
			Get
				Return Getter(Of String)("UnitOfMeasureCode", True)
			End Get
		End Property
		''' <summary>
		''' Decimal rather than an integer type, so fractional quantities pass through unchanged.
		''' </summary>
		Public Overridable ReadOnly Property QuantityPerUnit As Decimal Implements IMeetingProductView.QuantityPerUnit
			Get
				Return Getter(Of Decimal)("QuantityPerUnit")
			End Get
		End Property

		Public Overridable ReadOnly Property AvailableToOrdersFlag As Boolean Implements IMeetingProductView.AvailableToOrdersFlag
			Get
				Return Getter(Of Boolean)("AvailableToOrdersFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property AvailableDate As Date Implements IMeetingProductView.AvailableDate
			Get
				Return Getter(Of Date)("AvailableDate")
			End Get
		End Property

		Public Overridable ReadOnly Property ExpirationDate As Date Implements IMeetingProductView.ExpirationDate
			Get
				Return Getter(Of Date)("ExpirationDate")
			End Get
		End Property

		Public Overridable ReadOnly Property RenewableFlag As Boolean Implements IMeetingProductView.RenewableFlag
			Get
				Return Getter(Of Boolean)("RenewableFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property ReturnableFlag As Boolean Implements IMeetingProductView.ReturnableFlag
			Get
				Return Getter(Of Boolean)("ReturnableFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property StandingOrderBackissFlag As Boolean Implements IMeetingProductView.StandingOrderBackissFlag
			Get
				Return Getter(Of Boolean)("StandingOrderBackissFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property LastSoldDate As Date Implements IMeetingProductView.LastSoldDate
			Get
				Return Getter(Of Date)("LastSoldDate")
			End Get
		End Property

		''' <summary>
		''' Sold quantities are Long; nothing here adds to or resets them, so both totals are only
		''' as current as the data they are read from.
		''' </summary>
		Public Overridable ReadOnly Property CumSoldQuantity As Long Implements IMeetingProductView.CumSoldQuantity
			Get
				Return Getter(Of Long)("CumSoldQuantity")
			End Get
		End Property

		Public Overridable ReadOnly Property YtdSoldQuantity As Long Implements IMeetingProductView.YtdSoldQuantity
			Get
				Return Getter(Of Long)("YtdSoldQuantity")
			End Get
		End Property

		''' <summary>
		''' Only the numeric id is exposed; no text is looked up from it in this class.
		''' </summary>
		Public Overridable ReadOnly Property DescriptionTextId As Long Implements IMeetingProductView.DescriptionTextId
			Get
				Return Getter(Of Long)("DescriptionTextId")
			End Get
		End Property

		''' <summary>
		''' Fund, Campaign and Appeal each have a matching ExclusiveFlag further down; the strings
		''' and flags are read separately and never checked against each other here.
		''' </summary>
		Public Overridable ReadOnly Property Fund As String Implements IMeetingProductView.Fund
			Get
				Return Getter(Of String)("Fund")
			End Get
		End Property

		Public Overridable ReadOnly Property Campaign As String Implements IMeetingProductView.Campaign
			Get
				Return Getter(Of String)("Campaign")
			End Get
		End Property

		Public Overridable ReadOnly Property Appeal As String Implements IMeetingProductView.Appeal
			Get
				Return Getter(Of String)("Appeal")
			End Get
		End Property

		Public Overridable ReadOnly Property CampaignExclusiveFlag As Boolean Implements IMeetingProductView.CampaignExclusiveFlag
			Get
				Return Getter(Of Boolean)("CampaignExclusiveFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property FundExclusiveFlag As Boolean Implements IMeetingProductView.FundExclusiveFlag
			Get
				Return Getter(Of Boolean)("FundExclusiveFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property AppealExclusiveFlag As Boolean Implements IMeetingProductView.AppealExclusiveFlag
			Get
				Return Getter(Of Boolean)("AppealExclusiveFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property ProductUrl As String Implements IMeetingProductView.ProductUrl
			Get
				Return Getter(Of String)("ProductUrl")
			End Get
		End Property

		''' <summary>
		''' CourseCode follows the ICode-plus-String pairing, with CourseCodeString reading the same
		''' field name.
		''' </summary>
		Public Overridable ReadOnly Property CourseCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.CourseCode
			Get
				Return Getter(Of Core.ICode)("CourseCode")
			End Get
		End Property

		Public ReadOnly Property CourseCodeString As String
			Get
				Return Getter(Of String)("CourseCode", True)
			End Get
		End Property
		''' <summary>
		''' ExamCode uses the same pairing, with ExamCodeString reading the same field name as a
		''' String.
		''' </summary>
		Public Overridable ReadOnly Property ExamCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.ExamCode
			Get
				Return Getter(Of Core.ICode)("ExamCode")
			End Get
		End Property

		Public ReadOnly Property ExamCodeString As String
			Get
				Return Getter(Of String)("ExamCode", True)
			End Get
		End Property
		''' <summary>
		''' StartDate and EndDate are separate reads; nothing here checks that the end falls after
		''' the start.
		''' </summary>
		Public Overridable ReadOnly Property StartDate As Date Implements IMeetingProductView.StartDate
			Get
				Return Getter(Of Date)("StartDate")
			End Get
		End Property

		Public Overridable ReadOnly Property EndDate As Date Implements IMeetingProductView.EndDate
			Get
				Return Getter(Of Date)("EndDate")
			End Get
		End Property

		''' <summary>
		''' Tolerance values are Decimals passed through as stored; their unit is not fixed by
		''' anything in this class.
		''' </summary>
		Public Overridable ReadOnly Property ToleranceBefore As Decimal Implements IMeetingProductView.ToleranceBefore
			Get
				Return Getter(Of Decimal)("ToleranceBefore")
			End Get
		End Property

		Public Overridable ReadOnly Property ToleranceAfter As Decimal Implements IMeetingProductView.ToleranceAfter
			Get
				Return Getter(Of Decimal)("ToleranceAfter")
			End Get
		End Property

		Public Overridable ReadOnly Property LastRegistrationDate As Date Implements IMeetingProductView.LastRegistrationDate
			Get
				Return Getter(Of Date)("LastRegistrationDate")
			End Get
		End Property

		Public Overridable ReadOnly Property LastRefundDate As Date Implements IMeetingProductView.LastRefundDate
			Get
				Return Getter(Of Date)("LastRefundDate")
			End Get
		End Property

		''' <summary>
		''' Nothing in this class compares Registrations with Capacity, or the wait-list pair with
		''' each other, so any check on whether a meeting is full is left to callers.
		''' </summary>
		Public Overridable ReadOnly Property Capacity As Decimal Implements IMeetingProductView.Capacity
			Get
				Return Getter(Of Decimal)("Capacity")
			End Get
		End Property

		Public Overridable ReadOnly Property Registrations As Decimal Implements IMeetingProductView.Registrations
			Get
				Return Getter(Of Decimal)("Registrations")
			End Get
		End Property

		Public Overridable ReadOnly Property FillDate As Date Implements IMeetingProductView.FillDate
			Get
				Return Getter(Of Date)("FillDate")
			End Get
		End Property

		Public Overridable ReadOnly Property WaitListCapacity As Decimal Implements IMeetingProductView.WaitListCapacity
			Get
				Return Getter(Of Decimal)("WaitListCapacity")
			End Get
		End Property

		Public Overridable ReadOnly Property WaitListRegistrations As Decimal Implements IMeetingProductView.WaitListRegistrations
			Get
				Return Getter(Of Decimal)("WaitListRegistrations")
			End Get
		End Property

		''' <summary>
		''' Returned as Decimal like the capacity fields, not as a whole-number type.
		''' </summary>
		Public Overridable ReadOnly Property MaxTickets As Decimal Implements IMeetingProductView.MaxTickets
			Get
				Return Getter(Of Decimal)("MaxTickets")
			End Get
		End Property

		Public Overridable ReadOnly Property Coordinator As String Implements IMeetingProductView.Coordinator
			Get
				Return Getter(Of String)("Coordinator")
			End Get
		End Property

		Public Overridable ReadOnly Property Committee As String Implements IMeetingProductView.Committee
			Get
				Return Getter(Of String)("Committee")
			End Get
		End Property

		''' <summary>
		''' MultiDayId and RepeatedEventId are strings read as stored; this class does not resolve
		''' them to other records.
		''' </summary>
		Public Overridable ReadOnly Property MultiDayId As String Implements IMeetingProductView.MultiDayId
			Get
				Return Getter(Of String)("MultiDayId")
			End Get
		End Property

		Public Overridable ReadOnly Property RepeatedEventId As String Implements IMeetingProductView.RepeatedEventId
			Get
				Return Getter(Of String)("RepeatedEventId")
			End Get
		End Property

		Public Overridable ReadOnly Property AllowSessionConflictFlag As Boolean Implements IMeetingProductView.AllowSessionConflictFlag
			Get
				Return Getter(Of Boolean)("AllowSessionConflictFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property EnforceMasterBlockFlag As Boolean Implements IMeetingProductView.EnforceMasterBlockFlag
			Get
				Return Getter(Of Boolean)("EnforceMasterBlockFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property EnforceInventoryFlag As Boolean Implements IMeetingProductView.EnforceInventoryFlag
			Get
				Return Getter(Of Boolean)("EnforceInventoryFlag")
			End Get
		End Property

		''' <summary>
		''' SessionTrackCode is the last ICode pair; SessionTrackCodeString reads the same field as
		''' a String.
		''' </summary>
		Public Overridable ReadOnly Property SessionTrackCode As CALNENIX.API.Core.ICode Implements IMeetingProductView.SessionTrackCode
			Get
				Return Getter(Of Core.ICode)("SessionTrackCode")
			End Get
		End Property

		Public ReadOnly Property SessionTrackCodeString As String
			Get
				Return Getter(Of String)("SessionTrackCode", True)
			End Get
		End Property
		Public Overridable ReadOnly Property FacilityMasterCustomer As String Implements IMeetingProductView.FacilityMasterCustomer
			Get
				Return Getter(Of String)("FacilityMasterCustomer")
			End Get
		End Property

		''' <summary>
		''' FacilitySubCustomer is an Integer while FacilityMasterCustomer is a String, so code
		''' joining the two must convert one of them.
		''' </summary>
		Public Overridable ReadOnly Property FacilitySubCustomer As Integer Implements IMeetingProductView.FacilitySubCustomer
			Get
				Return Getter(Of Integer)("FacilitySubCustomer")
			End Get
		End Property

		''' <summary>
		''' Tracks and SessionDate are the only properties with setters; the setter writes under the
		''' same field name the getter reads, so a change is read back through the same name.
		''' </summary>
		Public Overridable Property Tracks As String Implements IMeetingProductView.Tracks
			Get
				Return Getter(Of String)("Tracks")
			End Get
			Set(value As String)
				Setter("Tracks", value)
			End Set
		End Property

		''' <summary>
		''' SessionDate is a String, unlike the Date-typed fields above, so any parsing or
		''' formatting is left to callers.
		''' </summary>
		Public Overridable Property SessionDate As String Implements IMeetingProductView.SessionDate
			Get
				Return Getter(Of String)("SessionDate")
			End Get
			Set(value As String)
				Setter("SessionDate", value)
			End Set
		End Property

		Public Overridable ReadOnly Property ValidFlag As Boolean Implements IMeetingProductView.ValidFlag
			Get
				Return Getter(Of Boolean)("ValidFlag")
			End Get
		End Property

#End Region

		''' <summary>
		''' Returns descriptors for the API type mapped from IMeetingProductView, filtered with the
		''' attribute array built here and ordered by the names listed below.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' VB array bounds are inclusive, so _names(60) gives 61 slots, indexes 0 through 60,
			' one per interface property.
			Dim _names(60) As String
			Dim _attrs(0) As Attribute
			' Names run in the same order as the properties are declared above; Sort puts these
			' names first in this order and places any other descriptors after them in default
			' order.
			_names(0) = "ProductId"
			_names(1) = "OrganizationId"
			_names(2) = "OrganizationUnitId"
			_names(3) = "ParentProduct"
			_names(4) = "ProductCode"
			_names(5) = "Subsystem"
			_names(6) = "ShortName"
			_names(7) = "LongName"
			_names(8) = "MasterProductFlag"
			_names(9) = "ProductTypeCode"
			_names(10) = "PricingMethodCode"
			_names(11) = "PackageDiscountPercent"
			_names(12) = "ProductClassCode"
			_names(13) = "ProductStatusCode"
			_names(14) = "ProductStatusDate"
			_names(15) = "UnitOfMeasureCode"
			_names(16) = "QuantityPerUnit"
			_names(17) = "AvailableToOrdersFlag"
			_names(18) = "AvailableDate"
			_names(19) = "ExpirationDate"
			_names(20) = "RenewableFlag"
			_names(21) = "ReturnableFlag"
			_names(22) = "StandingOrderBackissFlag"
			_names(23) = "LastSoldDate"
			_names(24) = "CumSoldQuantity"
			_names(25) = "YtdSoldQuantity"
			_names(26) = "DescriptionTextId"
			_names(27) = "Fund"
			_names(28) = "Campaign"
			_names(29) = "Appeal"
			_names(30) = "CampaignExclusiveFlag"
			_names(31) = "FundExclusiveFlag"
			_names(32) = "AppealExclusiveFlag"
			_names(33) = "ProductUrl"
			_names(34) = "CourseCode"
			_names(35) = "ExamCode"
			_names(36) = "StartDate"
			_names(37) = "EndDate"
			_names(38) = "ToleranceBefore"
			_names(39) = "ToleranceAfter"
			_names(40) = "LastRegistrationDate"
			_names(41) = "LastRefundDate"
			_names(42) = "Capacity"
			_names(43) = "Registrations"
			_names(44) = "FillDate"
			_names(45) = "WaitListCapacity"
			_names(46) = "WaitListRegistrations"
			_names(47) = "MaxTickets"
			_names(48) = "Coordinator"
			_names(49) = "Committee"
			_names(50) = "MultiDayId"
			_names(51) = "RepeatedEventId"
			_names(52) = "AllowSessionConflictFlag"
			_names(53) = "EnforceMasterBlockFlag"
			_names(54) = "EnforceInventoryFlag"
			_names(55) = "SessionTrackCode"
			_names(56) = "FacilityMasterCustomer"
			_names(57) = "FacilitySubCustomer"
			' Tracks and SessionDate keep their place in the list even though they are the
			' writable ones; their position is set only by this index.
			_names(58) = "Tracks"
			_names(59) = "SessionDate"
			' ValidFlag fills index 60, the array's upper bound; adding another name means raising
			' the bound in the Dim above first, or the assignment throws IndexOutOfRangeException.
			_names(60) = "ValidFlag"
			' The only attribute passed to GetProperties is BindableAttribute(True).
			_attrs(0) = New System.ComponentModel.BindableAttribute(True)
			' PropertyDescriptorCollection.Sort returns a new collection in the requested order
			' rather than reordering the one GetProperties returned, so its result is what this
			' function hands back.
			Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingProductView)), _attrs).Sort(_names)
		End Function

	End Class

End Namespace
