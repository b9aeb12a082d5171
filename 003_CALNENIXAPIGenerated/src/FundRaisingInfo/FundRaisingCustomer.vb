' Wraps one fund-raising customer record as a business object whose field values are read and
' written through the base class Getter and Setter, keyed by field name. Code-valued fields come
' in pairs. The ICode property holds the code object. Its String twin reads a string form from
' Getter and writes by looking the string up in the current code object's List. Related
' collections and the parent customer are also fetched through Getter, while another group of
' values lives in Friend fields that other code in the assembly assigns. PropertyDescriptors
' supplies the bindable properties in a fixed display order, and the action methods throw until a
' derived class overrides them.
Option Strict On
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

	''' <summary>
	''' The Description text is what designers and property grids show for the type, and
	''' Serializable lets formatters persist instances together with the SerializationInfo
	''' constructor below.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("FundRaising Customer")>
	Public Class FundRaisingCustomer
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer

#Region " Constructors "

		''' <summary>
		''' Builds an instance with no container, row or schema attached; any initial state comes
		''' from the parameterless base constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
			' The cast gives Nothing the DataRow type, so the call binds to the base constructor
			' that takes a container and a row, leaving the object in the collection with no row
			' yet.
			MyBase.New(Container, CType(Nothing, System.Data.DataRow))
		End Sub

		''' <summary>
		''' Ties the object to its owning collection and an existing data row in one step.
		''' </summary>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates the object from a schema alone, with no container or row.
		''' </summary>
		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor with the signature the .NET formatters call for
		''' ISerializable types. Restoring state is left entirely to the base.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Public/Protected Shared Methods "

		''' <summary>
		''' Contains the code necessary to describe the properties in the collection
		''' </summary>
		''' <returns>Property Descriptors that allows control over how the properties appear in a property grid</returns>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
			' Dim order(29) sets the upper bound to 29, so the array holds 30 names at indexes 0
			' through 29. Adding a property to the list means raising the bound as well as adding
			' an index, or the new assignment throws IndexOutOfRangeException.
			Dim order(29) As String
			' A one-element attribute filter: only properties marked BindableAttribute(True) are
			' returned in the descriptor collection.
			Dim attributes(0) As System.Attribute

			' The index is the display position. MasterCustomerId and SubCustomerId come first and
			' ExternalWealthCode last, with the audit fields AddedBy through ConcurrencyId in the
			' middle.
			order(0) = "MasterCustomerId"
			order(1) = "SubCustomerId"
			order(2) = "IncomeRangeCode"
			order(3) = "IncomeUpdateDate"
			order(4) = "IncomeSourceCode"
			order(5) = "YearlyGivingEstimate"
			order(6) = "AcknowledgementName"
			order(7) = "AccountManager"
			order(8) = "DonorClassCode"
			order(9) = "SpouseName"
			order(10) = "SpouseBirthday"
			order(11) = "ChildrenNames"
			order(12) = "Comments"
			order(13) = "FoundationFlag"
			order(14) = "FundRaisingMatchingFlag"
			order(15) = "FundRaisingMatchingPercent"
			order(16) = "FundRaisingMatchingLimit"
			order(17) = "AddedBy"
			order(18) = "AddedOn"
			order(19) = "ChangedBy"
			order(20) = "ChangedOn"
			order(21) = "ConcurrencyId"
			' FundRaisingYearlyMatchingLimit is placed after the audit fields rather than beside
			' the other matching limits, so a grid shows it there.
			order(22) = "FundRaisingYearlyMatchingLimit"
			order(23) = "DonorGivingStatusCode"
			order(24) = "AnonymousFlag"
			order(25) = "DonorGivingClassCode"
			order(26) = "OrganizationId"
			order(27) = "OrganizationUnitId"
			order(28) = "ExternalWealthDate"
			order(29) = "ExternalWealthCode"

			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' Properties are read from the type App returns for the IFundRaisingCustomer
			' interface, not from GetType(FundRaisingCustomer), so the list follows whatever type
			' that lookup yields.
			descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)), attributes)
			' PropertyDescriptorCollection.Sort returns a new collection with the named properties
			' first in array order, followed by the rest in the collection's default, usually
			' alphabetical, order.
			Return descriptors.Sort(order)
		End Function

#End Region

#Region "Proeprtoes and Methods"

		''' <summary>
		''' Overrides the base so that it reports FundRaisingCustomers as the collection type for
		''' this object.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(FundRaisingCustomers)
			End Get
		End Property

#Region " Schema Properties "

		''' <summary>
		''' Read/write schema fields follow one pattern: the getter casts Getter's result to the
		''' property type and the setter hands the value to Setter under the same string key.
		''' Renaming a property therefore does not change the key it reads.
		''' </summary>
		Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.SubCustomerId
			Get
				' If Getter yields Nothing, CType turns it into 0 rather than failing. The other
				' value-type properties behave the same way, giving False for Boolean, 0 for
				' Decimal and Long, and Date.MinValue for Date.
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Holds the code object itself. IncomeRangeCodeString is the string view of the same
		''' IncomeRangeCode key.
		''' </summary>
		Public Overridable Property IncomeRangeCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.IncomeRangeCode
		    Get
		        Return CType(Getter("IncomeRangeCode"), Core.ICode)
		    End Get
		    Set(value As Core.ICode)
				Setter("IncomeRangeCode", value)
		    End Set
		End Property

		Public Property IncomeRangeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.IncomeRangeCodeString
			Get
				' Passing True as the second argument asks Getter for the field in a form that is
				' then cast to String. The ICode property reads the same key without it.
				Return CType(Getter("IncomeRangeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Sets the field by going through the current code object. Its List is indexed
				' with the given string, the entry is converted with ToCodeObject, and the result
				' is assigned through IncomeRangeCode and so through Setter. The current
				' IncomeRangeCode must be non-Nothing, or reading List raises a
				' NullReferenceException.
				IncomeRangeCode = IncomeRangeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property IncomeUpdateDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.IncomeUpdateDate
			Get
				' When Getter returns Nothing, the cast gives Date.MinValue (1/1/0001), so an
				' unset date reads the same as that value.
				Return CType(Getter("IncomeUpdateDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("IncomeUpdateDate", Value)
			End Set
		End Property

		''' <summary>
		''' Stores the income-source code object. Its string view is IncomeSourceCodeString.
		''' </summary>
		Public Overridable Property IncomeSourceCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.IncomeSourceCode
				Get
					Return CType(Getter("IncomeSourceCode"), Core.ICode)
				End Get
		    Set(value As Core.ICode)
				Setter("IncomeSourceCode", value)
		    End Set
		End Property

		Public Property IncomeSourceCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.IncomeSourceCodeString
			Get
				Return CType(Getter("IncomeSourceCode", True), String)
			End Get
			Set(ByVal Value As String)
				' The same lookup as IncomeRangeCodeString: the string is resolved through
				' IncomeSourceCode.List, so IncomeSourceCode must already hold a code object.
				IncomeSourceCode = IncomeSourceCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' A Decimal value with no range check here, so whatever Setter accepts is stored.
		''' </summary>
		Public Overridable Property YearlyGivingEstimate() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.YearlyGivingEstimate
			Get
				Return CType(Getter("YearlyGivingEstimate"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("YearlyGivingEstimate", Value)
			End Set
		End Property

		Public Overridable Property AcknowledgementName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AcknowledgementName
			Get
				Return CType(Getter("AcknowledgementName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AcknowledgementName", Value)
			End Set
		End Property

		Public Overridable Property AccountManager() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AccountManager
			Get
				Return CType(Getter("AccountManager"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AccountManager", Value)
			End Set
		End Property

		''' <summary>
		''' Holds the donor class code object. DonorClassCodeString reads and writes the same key as
		''' text.
		''' </summary>
		Public Overridable Property DonorClassCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorClassCode
		    Get
		        Return CType(Getter("DonorClassCode"), Core.ICode)
		    End Get
		    Set(value As Core.ICode)
				Setter("DonorClassCode", value)
		    End Set
		End Property

		Public Property DonorClassCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorClassCodeString
			Get
				Return CType(Getter("DonorClassCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the existing DonorClassCode's List before storing,
				' which needs DonorClassCode to be non-Nothing first.
				DonorClassCode = DonorClassCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property SpouseName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.SpouseName
			Get
				Return CType(Getter("SpouseName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("SpouseName", Value)
			End Set
		End Property

		''' <summary>
		''' Like IncomeUpdateDate, an unset value cast from Nothing reads as Date.MinValue.
		''' </summary>
		Public Overridable Property SpouseBirthday() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.SpouseBirthday
			Get
				Return CType(Getter("SpouseBirthday"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("SpouseBirthday", Value)
			End Set
		End Property

		Public Overridable Property ChildrenNames() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ChildrenNames
			Get
				Return CType(Getter("ChildrenNames"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ChildrenNames", Value)
			End Set
		End Property

		Public Overridable Property Comments() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		''' <summary>
		''' A Nothing from Getter reads as False, so an unset flag and a cleared one look alike.
		''' </summary>
		Public Overridable Property FoundationFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FoundationFlag
			Get
				Return CType(Getter("FoundationFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("FoundationFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Read-only: there is no setter, so this flag changes only through whatever fills the
		''' value Getter reads. It is still listed in PropertyDescriptors.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingMatchingFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingMatchingFlag
			Get
				Return CType(Getter("FundRaisingMatchingFlag"), Boolean)
			End Get
		End Property

		''' <summary>
		''' Percent, limit and yearly limit are plain Decimals with no range or relationship checks
		''' in this class. For example, a limit below zero is passed to Setter unchanged.
		''' </summary>
		Public Overridable Property FundRaisingMatchingPercent() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingMatchingPercent
			Get
				Return CType(Getter("FundRaisingMatchingPercent"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("FundRaisingMatchingPercent", Value)
			End Set
		End Property

		Public Overridable Property FundRaisingMatchingLimit() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingMatchingLimit
			Get
				Return CType(Getter("FundRaisingMatchingLimit"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("FundRaisingMatchingLimit", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy through ConcurrencyId are read-only audit values exposed only through Getter,
		''' and callers cannot assign them through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Cast to Long, so a Nothing value reads as 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' Follows the same Getter/Setter pattern as FundRaisingMatchingLimit but under its own
		''' key.
		''' </summary>
		Public Overridable Property FundRaisingYearlyMatchingLimit() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingYearlyMatchingLimit
			Get
				Return CType(Getter("FundRaisingYearlyMatchingLimit"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("FundRaisingYearlyMatchingLimit", Value)
			End Set
		End Property

#End Region

#Region " Parent Properties "

		''' <summary>
		''' The owning customer record, reached through Getter under the key CustomerInfo. It is
		''' read-only, so the link cannot be replaced from this class.
		''' </summary>
		Public Overridable Readonly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CustomerInfo
		    Get
		        Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
		    End Get
		End Property

#End Region

#Region " Code Properties "

		''' <summary>
		''' A code property declared apart from the schema block but stored the same way, through
		''' Getter and Setter.
		''' </summary>
		Public Overridable Property DonorGivingStatusCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorGivingStatusCode
			Get
				Return CType(Getter("DonorGivingStatusCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Setter("DonorGivingStatusCode", Value)
			End Set
		End Property

		Public Property DonorGivingStatusCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorGivingStatusCodeString
			Get
				Return CType(Getter("DonorGivingStatusCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the current DonorGivingStatusCode's List, so a status
				' code object must already be present.
				DonorGivingStatusCode = DonorGivingStatusCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property AnonymousFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AnonymousFlag
			Get
				Return CType(Getter("AnonymousFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("AnonymousFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Holds the giving class code object, distinct from DonorClassCode with its own Getter
		''' key.
		''' </summary>
		Public Overridable Property DonorGivingClassCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorGivingClassCode
		    Get
		        Return CType(Getter("DonorGivingClassCode"), Core.ICode)
		    End Get
		    Set(value As Core.ICode)
				Setter("DonorGivingClassCode", value)
		    End Set
		End Property

		Public Property DonorGivingClassCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DonorGivingClassCodeString
			Get
				Return CType(Getter("DonorGivingClassCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Same List lookup as the other string setters, depending on DonorGivingClassCode
				' being non-Nothing.
				DonorGivingClassCode = DonorGivingClassCode.List(Value).ToCodeObject
			End Set
		End Property

#End Region

#Region " Scalar Properties "

		''' <summary>
		''' Although grouped with the scalars, OrganizationId and OrganizationUnitId use the same
		''' Getter/Setter storage as the schema fields.
		''' </summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Related collections from here on are fetched through Getter by name and cast to their
		''' interface. If Getter hands back an object of another type, CType throws
		''' InvalidCastException.
		''' </summary>
		Public Overridable ReadOnly Property AppealActivityDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.AppealActivityDetailInfo
			Get
				Return CType(Getter("AppealActivityDetailInfo"), CALNENIX.API.CustomerInfo.ICustomerActivities)
			End Get
		End Property

		Public Overridable ReadOnly Property FundRaisingProspectsAppealViewList() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingProspectsAppealViewList
			Get
				Return CType(Getter("FundRaisingProspectsAppealViewList"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
			End Get
		End Property

		Public Overridable ReadOnly Property CustomerEmployeeViewList() As CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CustomerEmployeeViewList
			Get
				Return CType(Getter("CustomerEmployeeViewList"), CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyViewList)
			End Get
		End Property

        Public Overridable ReadOnly Property FundRaisingCreditsInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingCreditsInfo
        	Get
        		Return CType(Getter("FundRaisingCreditsInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
        	End Get
        End Property

		Public Overridable ReadOnly Property FundRaisingCustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingCustomerRecognitions
			Get
				Return CType(Getter("FundRaisingCustomerRecognitions"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
			End Get
		End Property

		Public Overridable ReadOnly Property Goals() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.Goals
			Get
				Return CType(Getter("Goals"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals)
			End Get
		End Property

		Public Overridable ReadOnly Property Solicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.Solicitors
			Get
				Return CType(Getter("Solicitors"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
			End Get
		End Property

		''' <summary>
		''' Unset dates read as Date.MinValue, as with the other Date properties.
		''' </summary>
		Public Overridable Property ExternalWealthDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ExternalWealthDate
			Get
				Return CType(Getter("ExternalWealthDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("ExternalWealthDate", Value)
			End Set
		End Property


        ''' <summary>
        ''' Holds the external wealth code object. ExternalWealthCodeString is its string view.
        ''' </summary>
        Public Overridable Property ExternalWealthCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ExternalWealthCode
            Get
                Return CType(Getter("ExternalWealthCode"), Core.ICode)
			End Get
		    Set(value As Core.ICode)
				Setter("ExternalWealthCode", value)
		    End Set
        End Property

        Public Property ExternalWealthCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ExternalWealthCodeString
            Get
                Return CType(Getter("ExternalWealthCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolved through ExternalWealthCode.List, so ExternalWealthCode must hold a code
                ' object before text is assigned.
                ExternalWealthCode = ExternalWealthCode.List(Value).ToCodeObject 
            End Set
        End Property

		Public Overridable ReadOnly Property FundRaisingProspectMovesPlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingProspectMovesPlans
			Get
				Return CType(Getter("FundRaisingProspectMovesPlans"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
			End Get
		End Property

		''' <summary>
		''' Has the same interface type as FundRaisingProspectMovesPlans but reads a separate Getter
		''' key, so the two are not treated as one object here.
		''' </summary>
		Public Overridable ReadOnly Property MovePlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.MovePlans
			Get
				Return CType(Getter("MovePlans"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
			End Get
		End Property
		''' <summary>
		''' Each action method in this class only throws NotImplementedException. They are
		''' Overridable, so the interface call works only on a derived class that overrides them.
		''' </summary>
		Public Overridable Function CreateMovesPlanForProspectFromTemplate(ByVal TemplateID As Long, ByVal SolicitorMasterId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterID As String, ByVal LeadVolunteerSubID As Integer, ByVal PriorityRatingCode As String) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CreateMovesPlanForProspectFromTemplate
			Throw New NotImplementedException(" CreateMovesPlanForProspectFromTemplate is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Creates no record at this level, and any call ends in the exception.
		''' </summary>
		Public Overridable Sub CreateSolicitorCustomerTeamRecord() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CreateSolicitorCustomerTeamRecord
			Throw New NotImplementedException(" CreateSolicitorCustomerTeamRecord is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub
		''' <summary>
		''' Same as CreateMovesPlanForProspectFromTemplate: no plan is built and False is never
		''' returned here, only the exception.
		''' </summary>
		Public Overridable Function CreateAdHocMovesPlan(ByVal MovesPlanType As String, ByVal SolicitorMasterCustomerId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterID As String, ByVal LeadVolunteerSubID As Integer, ByVal PriorityRatingCode As String) As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CreateAdHocMovesPlan
			Throw New NotImplementedException(" CreateAdHocMovesPlan is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Returns a DataSet only in an overriding class. Here every call throws.
		''' </summary>
		Public Overridable Function GetInvolvementData() As System.Data.DataSet Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.GetInvolvementData
			Throw New NotImplementedException(" GetInvolvementData is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Throws at this level, like GetInvolvementData.
		''' </summary>
		Public Overridable Function GetRecentDonorActivities() As System.Data.DataSet Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.GetRecentDonorActivities
			Throw New NotImplementedException(" GetRecentDonorActivities is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
		''' <summary>
		''' Throws at this level, like the other data-fetch methods.
		''' </summary>
		Public Overridable Function GetRecentDonationOrders() As System.Data.DataSet Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.GetRecentDonationOrders
			Throw New NotImplementedException(" GetRecentDonationOrders is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Unlike the schema properties, this value lives in a field on the object rather than in
		''' Getter/Setter storage, and it is not in PropertyDescriptors' order list.
		''' </summary>
		Public Overridable Property SolicitorMasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.SolicitorMasterCustomerId
		    Get
		        Return _SolicitorMasterCustomerId
		    End Get
		    Set(Value As String)
		        _SolicitorMasterCustomerId = Value
		    End Set
		End Property
		''' <summary>
		''' Starts as String.Empty, so the getter returns an empty string rather than Nothing before
		''' anything assigns it. Friend lets code in the assembly set the field without the
		''' property.
		''' </summary>
		Friend _SolicitorMasterCustomerId As String = String.Empty

		Public Overridable Property SolicitorSubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.SolicitorSubCustomerId
		    Get
		        Return _SolicitorSubCustomerId
		    End Get
		    Set(Value As Integer)
		        _SolicitorSubCustomerId = Value
		    End Set
		End Property
		''' <summary>
		''' Defaults to 0 until assigned through the property or the field.
		''' </summary>
		Friend _SolicitorSubCustomerId As Integer

		''' <summary>
		''' Read-only to callers outside the assembly. It stays Nothing until assembly code sets
		''' _InterestAreas.
		''' </summary>
		Public Overridable Readonly Property InterestAreas() As CALNENIX.API.CustomerInfo.ICustomerDemographics Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.InterestAreas
		    Get
		        Return _InterestAreas
		    End Get
		End Property
		Friend _InterestAreas As CALNENIX.API.CustomerInfo.ICustomerDemographics

		''' <summary>
		''' Field-backed like SolicitorMasterCustomerId, and Nothing until something assigns it.
		''' </summary>
		Public Overridable Property FundRaisingSolicitor() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingSolicitor
		    Get
		        Return _FundRaisingSolicitor
		    End Get
		    Set(value As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
		        _FundRaisingSolicitor = value
		    End Set
		End Property
		Friend _FundRaisingSolicitor As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor

		''' <summary>
		''' Exposed read-only. The value is whatever assembly code stored in _TotalSoftCredits, 0
		''' until then, and nothing here sums credits.
		''' </summary>
		Public Overridable ReadOnly Property TotalSoftCredits() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.TotalSoftCredits
		    Get
		        Return _TotalSoftCredits
		    End Get
		End Property
		Friend _TotalSoftCredits As Decimal

		''' <summary>
		''' Mirrors TotalSoftCredits: a stored Decimal, 0 until assigned, and not computed in this
		''' class.
		''' </summary>
		Public Overridable ReadOnly Property TotalHardCredits() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.TotalHardCredits
		    Get
		        Return _TotalHardCredits
		    End Get
		End Property
		Friend _TotalHardCredits As Decimal

		''' <summary>
		''' Read through Getter under its own key, separate from the CapabilityScores key below,
		''' although both share an interface type.
		''' </summary>
		Public Overridable Readonly Property FundRaisingCapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingCapabilityScores
			Get
				Return CType(Getter("FundRaisingCapabilityScores"), CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
			End Get
		End Property

		Public Overridable Readonly Property FundingInterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundingInterests
			Get
				Return CType(Getter("FundingInterests"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests)
			End Get
		End Property

		Public Overridable Readonly Property FundingDisinterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundingDisinterests
			Get
				Return CType(Getter("FundingDisinterests"), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests)
			End Get
		End Property

		''' <summary>
		''' Field-backed and Nothing until assembly code sets _CurrentCapabilityScore. It is not
		''' picked from CapabilityScores here.
		''' </summary>
		Public Overridable Readonly Property CurrentCapabilityScore() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CurrentCapabilityScore
		    Get
		        Return _CurrentCapabilityScore
		    End Get
        End Property
        Friend _CurrentCapabilityScore As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore

		Public Overridable Readonly Property CapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CapabilityScores
		    Get
				Return CType(Getter("CapabilityScores"), CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
		    End Get
		End Property

		''' <summary>
		''' False until set through _HasPendingMovesPlan. It is not derived from MovePlans in this
		''' class.
		''' </summary>
		Public Overridable ReadOnly Property HasPendingMovesPlan() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.HasPendingMovesPlan
		    Get
		        Return _HasPendingMovesPlan
		    End Get
        End Property
        Friend _HasPendingMovesPlan As Boolean

		Public Overridable ReadOnly Property FundRaisingMatchingGiftOrderViewList() As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingMatchingGiftOrderViewList
			Get
				Return CType(Getter("FundRaisingMatchingGiftOrderViewList"), CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList)
			End Get
		End Property

        Public Overridable ReadOnly Property Salutations() As CALNENIX.API.CustomerInfo.ICustomerSalutations Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.Salutations
        	Get
        		Return CType(Getter("Salutations"), CALNENIX.API.CustomerInfo.ICustomerSalutations)
        	End Get
        End Property

		Public Overridable Readonly Property FundRaisingPlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingPlannedGivings
			Get
				Return CType(Getter("FundRaisingPlannedGivings"), CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
			End Get
		End Property

		Public Overridable ReadOnly Property FundRaisingProposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.FundRaisingProposals
			Get
				Return CType(Getter("FundRaisingProposals"), CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
			End Get
		End Property

        Public Overridable Readonly Property CustomerFundRaisingMatchingGiftPlans() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CustomerFundRaisingMatchingGiftPlans
		    Get
		        Return CType(Getter("CustomerFundRaisingMatchingGiftPlans"), CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
		    End Get
		End Property

		''' <summary>
		''' A stored count, 0 until assigned, and not counted from any collection here.
		''' </summary>
		Public Overridable Readonly Property RelationshipCount() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.RelationshipCount
		    Get
		        Return _RelationshipCount
		    End Get
		End Property
		Friend _RelationshipCount As Integer

		''' <summary>
		''' This and the next two string values start as String.Empty and change only through their
		''' Friend fields.
		''' </summary>
		Public Overridable ReadOnly Property DisplayConstituentImage() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.DisplayConstituentImage
		    Get
		        Return _DisplayConstituentImage
		    End Get
		End Property
		Friend _DisplayConstituentImage As String = String.Empty

		Public Overridable ReadOnly Property HeaderResourcesPath() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.HeaderResourcesPath
		    Get
		        Return _HeaderResourcesPath
		    End Get
		End Property
		Friend _HeaderResourcesPath As String = String.Empty

		Public Overridable ReadOnly Property ApplicationImagesURL() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.ApplicationImagesURL
		    Get
		        Return _ApplicationImagesURL
		    End Get
		End Property
		Friend _ApplicationImagesURL As String = String.Empty

		Public Overridable Readonly Property CustomerComments() As CALNENIX.API.CustomerInfo.ICustomerComments Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CustomerComments
			Get
				Return CType(Getter("CustomerComments"), CALNENIX.API.CustomerInfo.ICustomerComments)
			End Get
		End Property

		''' <summary>
		''' Field-backed and Nothing until assembly code assigns _CustomerHeaderHelper.
		''' </summary>
		Public Overridable ReadOnly Property CustomerHeaderHelper() As CALNENIX.API.Core.ICustomerHeaderHelper Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer.CustomerHeaderHelper
		    Get
		        Return _CustomerHeaderHelper
		    End Get
		End Property

		Friend _CustomerHeaderHelper As Core.ICustomerHeaderHelper

#End Region

#End Region

	End Class

End Namespace
