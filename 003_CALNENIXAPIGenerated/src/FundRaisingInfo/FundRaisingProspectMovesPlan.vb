' Exposes one fundraising prospect moves-plan record as a typed business object built on
' BusinessObject. Each stored property reads and writes a named value through the base class's
' Getter and Setter, then converts it to its declared type. Each coded field has an ICode property
' and a string companion, and the string setter goes back through the ICode property. Related
' records such as customers, tasks, comments and stages are exposed read-only through the same
' Getter. A few values live only in private fields. The shared PropertyDescriptors function
' returns the bindable properties, with the 32 stored names first in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
	''' <summary>
	''' Marked Serializable, and paired with the SerializationInfo constructor below, so the object
	''' can round-trip through .NET serialization. ContainerType ties each instance to the
	''' FundRaisingProspectMovesPlans collection class.
	''' </summary>
	<Serializable, DescriptionAttribute("Fund Raising Prospect Moves Plan")> Public Class FundRaisingProspectMovesPlan
		Inherits BusinessObject
		Implements IFundRaisingProspectMovesPlan

		''' <summary>
		''' Held only in this field and never passed to Getter or Setter, so it is absent from the
		''' PropertyDescriptors name list. It starts as False until ValidatePlan is set.
		''' </summary>
		Friend _ValidatePlan As Boolean
        ''' <summary>
        ''' Has no public setter, so only code in this assembly can change it. The String.Empty
        ''' default means the property returns an empty string rather than Nothing until that
        ''' happens.
        ''' </summary>
        Friend _FundraisingGiftOrderLineNumber As String = String.Empty
        ''' <summary>
        ''' Backing value for ReciprocalIDs, kept outside the Getter/Setter store and starting as an
        ''' empty string.
        ''' </summary>
        Friend _ReciprocalIDs As String = String.Empty
        ''' <summary>
        ''' Exposed read-only through LastFirstName, so only code in this assembly can assign it.
        ''' Like the other custom fields, it starts empty.
        ''' </summary>
        Friend _LastFirstName As String = String.Empty
		#Region " Initialization "
		''' <summary>
		''' The default constructor
		''' </summary>
		''' <remarks>Used to create a business object from scratch (not from XML or from the database)</remarks>
		Public Sub New() 
			' Starts with no container, row or schema, for an object built in code rather than
			' loaded.
			MyBase.New()
		End Sub 

		''' <summary>
		''' Overriden New constructor that takes the Collection Object as a parameter
		''' </summary>
		''' <param name="Container">This is the collection object that holds a collection of the FundRaisingProspectMovesPlan objects</param>
		''' <remarks>Used to create a business object with its container defined in the constructor</remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing for the row, so the object starts with no loaded data while still
			' belonging to the given collection.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Overriden New constructor that takes the Collection object and the initial DataRow as inputs
		''' </summary>
		''' <param name="Container">This is the collection object that holds a collection of the FundRaisingProspectMovesPlan objects</param>
		''' <param name="Row">This is the Database row object used during the de-serialization of the business object</param>
		''' <remarks>Used to create a business object with its container and data row defined in the constructor</remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Hands both the owning collection and the source row to the base class, which is
			' where the row's values are taken in.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Overriden New constructor that takes the initial Schema as input
		''' </summary>
		''' <param name="Schema">This is the Schema that is passed along with the database connection to the data source</param>
		''' <remarks>Used to create a business object based on the provided Schema object</remarks>
		Public Sub New(ByVal Schema As ISchema)
			' Only the schema is given, so the object has no container until the base class or a
			' caller supplies one.
			MyBase.New(Schema)
		End Sub 
		#End Region

		#Region " Serialization "
		''' <summary>
		''' Overriden New constructor that takes the initial Serialization Info and Context as inputs
		''' </summary>
		''' <param name="info">This is the Serialization information that is used to de-serialize the FundRaisingProspectMovesPlan object</param>
		''' <param name="context">This is the Streaming context information that is used during the de-serialization process</param>
		''' <remarks>Used to create a business object based on the de-serialization information.</remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' All restoring of state is left to the base constructor. The private fields above are
			' not touched here.
			MyBase.New(info, context)
		End Sub
		#End Region

		#Region " Collection Class Type "
		''' <summary>
		''' The base class can learn which collection type holds these objects from this property,
		''' without knowing the concrete class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(FundRaisingProspectMovesPlans)
			End Get
		End Property
		#End Region

		#Region " Business Properties "
		''' <summary>
		''' If Getter returns Nothing, CLng gives 0, so an id that was never set reads as 0 rather
		''' than failing.
		''' </summary>
		Public Overridable Property FundRaisingProspectMovesPlanId() As Long Implements IFundRaisingProspectMovesPlan.FundRaisingProspectMovesPlanId
			Get
				Return CLng(Getter("FundRaisingProspectMovesPlanId"))
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingProspectMovesPlanId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements IFundRaisingProspectMovesPlan.MasterCustomerId
			Get
				Return CStr(Getter("MasterCustomerId"))
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' CInt turns a Nothing result into 0. SubCustomerId therefore reads as 0 when no value is
		''' stored.
		''' </summary>
		Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingProspectMovesPlan.SubCustomerId
			Get
				Return CInt(Getter("SubCustomerId"))
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Identifies the template a plan came from. It is stored like any other field, and nothing
		''' here checks it against Templates.
		''' </summary>
		Public Overridable Property FundRaisingMovesPlanTemplateId() As Long Implements IFundRaisingProspectMovesPlan.FundRaisingMovesPlanTemplateId
			Get
				Return CLng(Getter("FundRaisingMovesPlanTemplateId"))
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingMovesPlanTemplateId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationId() As String Implements IFundRaisingProspectMovesPlan.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingProspectMovesPlan.OrganizationUnitId
			Get
				Return CStr(Getter("OrganizationUnitId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property PrimaryContactMasterCustomerId() As String Implements IFundRaisingProspectMovesPlan.PrimaryContactMasterCustomerId
			Get
				Return CStr(Getter("PrimaryContactMasterCustomerId"))
			End Get
			Set(ByVal Value As String)
				Setter("PrimaryContactMasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property PrimaryContactSubCustomerId() As Integer Implements IFundRaisingProspectMovesPlan.PrimaryContactSubCustomerId
			Get
				Return CInt(Getter("PrimaryContactSubCustomerId"))
			End Get
			Set(ByVal Value As Integer)
				Setter("PrimaryContactSubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property PrimarySearchGroup() As String Implements IFundRaisingProspectMovesPlan.PrimarySearchGroup
			Get
				Return CStr(Getter("PrimarySearchGroup"))
			End Get
			Set(ByVal Value As String)
				Setter("PrimarySearchGroup", Value)
			End Set
		End Property

		Public Overridable Property LeadVolunteerMasterCustomerId() As String Implements IFundRaisingProspectMovesPlan.LeadVolunteerMasterCustomerId
			Get
				Return CStr(Getter("LeadVolunteerMasterCustomerId"))
			End Get
			Set(ByVal Value As String)
				Setter("LeadVolunteerMasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property LeadVolunteerSubCustomerId() As Integer Implements IFundRaisingProspectMovesPlan.LeadVolunteerSubCustomerId
			Get
				Return CInt(Getter("LeadVolunteerSubCustomerId"))
			End Get
			Set(ByVal Value As Integer)
				Setter("LeadVolunteerSubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property Fund() As String Implements IFundRaisingProspectMovesPlan.Fund
			Get
				Return CStr(Getter("Fund"))
			End Get
			Set(ByVal Value As String)
				Setter("Fund", Value)
			End Set
		End Property

		Public Overridable Property Campaign() As String Implements IFundRaisingProspectMovesPlan.Campaign
			Get
				Return CStr(Getter("Campaign"))
			End Get
			Set(ByVal Value As String)
				Setter("Campaign", Value)
			End Set
		End Property

		''' <summary>
		''' Holds the stage as a code object. MovesPlanStageCodeString below reads and writes the
		''' same "MovesPlanStageCode" entry in string form.
		''' </summary>
		Public Overridable Property MovesPlanStageCode() As ICode Implements IFundRaisingProspectMovesPlan.MovesPlanStageCode
			Get
				Return CType(Getter("MovesPlanStageCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("MovesPlanStageCode", Value)
			End Set
		End Property

		Public Property MovesPlanStageCodeString() As String Implements IFundRaisingProspectMovesPlan.MovesPlanStageCodeString
			Get
				' Reads the same stored entry as MovesPlanStageCode, but through the two-argument
				' Getter with True, and converts the result with CStr.
				Return CStr(Getter("MovesPlanStageCode", True))
			End Get
			Set(ByVal Value As String)
				' Looks the text up in the List of the current stage code object and turns the
				' match into a code object. It then assigns through MovesPlanStageCode, so the
				' change is stored under the same Setter key.
				MovesPlanStageCode = MovesPlanStageCode.List(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' Status code object, paired with MovesPlanStatusCodeString, which shares the
		''' "MovesPlanStatusCode" entry.
		''' </summary>
		Public Overridable Property MovesPlanStatusCode() As ICode Implements IFundRaisingProspectMovesPlan.MovesPlanStatusCode
			Get
				Return CType(Getter("MovesPlanStatusCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("MovesPlanStatusCode", Value)
			End Set
		End Property

		Public Property MovesPlanStatusCodeString() As String Implements IFundRaisingProspectMovesPlan.MovesPlanStatusCodeString
			Get
				Return CStr(Getter("MovesPlanStatusCode", True))
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the current status code's List, then assigns through
				' MovesPlanStatusCode so the stored value stays a code object.
				MovesPlanStatusCode = MovesPlanStatusCode.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property ListCode() As String Implements IFundRaisingProspectMovesPlan.ListCode
			Get
				Return CStr(Getter("ListCode"))
			End Get
			Set(ByVal Value As String)
				Setter("ListCode", Value)
			End Set
		End Property

		''' <summary>
		''' Priority rating as a code object, stored under "PriorityRatingCode" and shared with
		''' PriorityRatingCodeString.
		''' </summary>
		Public Overridable Property PriorityRatingCode() As ICode Implements IFundRaisingProspectMovesPlan.PriorityRatingCode
			Get
				Return CType(Getter("PriorityRatingCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("PriorityRatingCode", Value)
			End Set
		End Property

		Public Property PriorityRatingCodeString() As String Implements IFundRaisingProspectMovesPlan.PriorityRatingCodeString
			Get
				Return CStr(Getter("PriorityRatingCode", True))
			End Get
			Set(ByVal Value As String)
				' Uses the same lookup pattern as the other code strings. The text is matched in
				' the current code's List and stored as a code object through PriorityRatingCode.
				PriorityRatingCode = PriorityRatingCode.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property ProspectSource() As String Implements IFundRaisingProspectMovesPlan.ProspectSource
			Get
				Return CStr(Getter("ProspectSource"))
			End Get
			Set(ByVal Value As String)
				Setter("ProspectSource", Value)
			End Set
		End Property

		''' <summary>
		''' CDec turns a Nothing result into 0, so an unset goal reads as 0. This is a separate
		''' stored entry from GiftAmount.
		''' </summary>
		Public Overridable Property GiftGoalAmount() As Decimal Implements IFundRaisingProspectMovesPlan.GiftGoalAmount
			Get
				Return CDec(Getter("GiftGoalAmount"))
			End Get
			Set(ByVal Value As Decimal)
				Setter("GiftGoalAmount", Value)
			End Set
		End Property

		''' <summary>
		''' An entry that Getter returns as Nothing converts to False through CBool.
		''' </summary>
		Public Overridable Property CompletedFlag() As Boolean Implements IFundRaisingProspectMovesPlan.CompletedFlag
			Get
				Return CBool(Getter("CompletedFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("CompletedFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Audit values have no setter here, so callers cannot change them through this class. If
		''' the entry is Nothing, CDate returns the default Date value.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingProspectMovesPlan.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingProspectMovesPlan.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingProspectMovesPlan.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingProspectMovesPlan.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>
		''' Read-only like the audit fields. It is listed among the stored names that
		''' PropertyDescriptors places first.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingProspectMovesPlan.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		''' <summary>
		''' Stored as a pair with SolicitorSubCustId, and both are in the PropertyDescriptors name
		''' list. The related SolicitorCustomer object is read separately.
		''' </summary>
		Public Overridable Property SolicitorMastCustId() As String Implements IFundRaisingProspectMovesPlan.SolicitorMastCustId
			Get
				Return CStr(Getter("SolicitorMastCustId"))
			End Get
			Set(ByVal Value As String)
				Setter("SolicitorMastCustId", Value)
			End Set
		End Property

		Public Overridable Property SolicitorSubCustId() As Integer Implements IFundRaisingProspectMovesPlan.SolicitorSubCustId
			Get
				Return CInt(Getter("SolicitorSubCustId"))
			End Get
			Set(ByVal Value As Integer)
				Setter("SolicitorSubCustId", Value)
			End Set
		End Property

		''' <summary>
		''' Returns the ICustomers collection type, unlike the single ICustomer returned by the
		''' other customer properties. It is read-only and not in the name list, so it sorts after
		''' the stored fields.
		''' </summary>
		Public Overridable ReadOnly Property ProspectCustomer() As ICustomers Implements IFundRaisingProspectMovesPlan.ProspectCustomer
			Get
				Return CType(Getter("ProspectCustomer"), ICustomers)
			End Get
		End Property

		Public Overridable ReadOnly Property SolicitorCustomer() As ICustomer Implements IFundRaisingProspectMovesPlan.SolicitorCustomer
			Get
				Return CType(Getter("SolicitorCustomer"), ICustomer)
			End Get
		End Property

		Public Overridable ReadOnly Property PrimaryContactCustomer() As ICustomer Implements IFundRaisingProspectMovesPlan.PrimaryContactCustomer
			Get
				Return CType(Getter("PrimaryContactCustomer"), ICustomer)
			End Get
		End Property

		Public Overridable ReadOnly Property FundRaisingCustomer() As IFundRaisingCustomer Implements IFundRaisingProspectMovesPlan.FundRaisingCustomer
			Get
				Return CType(Getter("FundRaisingCustomer"), IFundRaisingCustomer)
			End Get
		End Property

		Public Overridable ReadOnly Property CustomerInfo() As ICustomer Implements IFundRaisingProspectMovesPlan.CustomerInfo
			Get
				Return CType(Getter("CustomerInfo"), ICustomer)
			End Get
		End Property

		''' <summary>
		''' Related task collection, read through Getter under "Tasks". It has no setter, so callers
		''' change the collection itself rather than replace it.
		''' </summary>
		Public Overridable ReadOnly Property Tasks() As IFundRaisingProspectMovesPlanTasks Implements IFundRaisingProspectMovesPlan.Tasks
			Get
				Return CType(Getter("Tasks"), IFundRaisingProspectMovesPlanTasks)
			End Get
		End Property

		Public Overridable ReadOnly Property Templates() As IFundRaisingMovesPlanTemplates Implements IFundRaisingProspectMovesPlan.Templates
			Get
				Return CType(Getter("Templates"), IFundRaisingMovesPlanTemplates)
			End Get
		End Property

		Public Overridable ReadOnly Property Comments() As IFundRaisingProspectMovesPlanComments Implements IFundRaisingProspectMovesPlan.Comments
			Get
				Return CType(Getter("Comments"), IFundRaisingProspectMovesPlanComments)
			End Get
		End Property

		''' <summary>
		''' Plan type code object, shared with MovesPlanTypeString. PlanTypeInfo below returns a
		''' separate related object.
		''' </summary>
		Public Overridable Property MovesPlanType() As ICode Implements IFundRaisingProspectMovesPlan.MovesPlanType
			Get
				Return CType(Getter("MovesPlanType"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("MovesPlanType", Value)
			End Set
		End Property

		Public Property MovesPlanTypeString() As String Implements IFundRaisingProspectMovesPlan.MovesPlanTypeString
			Get
				Return CStr(Getter("MovesPlanType", True))
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the current MovesPlanType code's List, then assigns
				' through MovesPlanType.
				MovesPlanType = MovesPlanType.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable ReadOnly Property SolicitorTeams() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingProspectMovesPlan.SolicitorTeams
			Get
				Return CType(Getter("SolicitorTeams"), IFundRaisingCustomerSolicitorTeams)
			End Get
		End Property

		Public Overridable ReadOnly Property CapabilityScores() As IFundRaisingCapabilityScores Implements IFundRaisingProspectMovesPlan.CapabilityScores
			Get
				Return CType(Getter("CapabilityScores"), IFundRaisingCapabilityScores)
			End Get
		End Property

		Public Overridable ReadOnly Property PlanTypeInfo() As IFundRaisingMovesPlanType Implements IFundRaisingProspectMovesPlan.PlanTypeInfo
			Get
				Return CType(Getter("PlanTypeInfo"), IFundRaisingMovesPlanType)
			End Get
		End Property

		''' <summary>
		''' Stage collection, distinct from the single MovesPlanStageCode value. It is read-only and
		''' absent from the stored-name list.
		''' </summary>
		Public Overridable ReadOnly Property MovesStages() As IFundRaisingProspectMovesPlanStages Implements IFundRaisingProspectMovesPlan.MovesStages
			Get
				Return CType(Getter("MovesStages"), IFundRaisingProspectMovesPlanStages)
			End Get
		End Property

		''' <summary>
		''' Stored date. As with the other Date properties, a Nothing result from Getter becomes the
		''' default Date through CDate.
		''' </summary>
		Public Overridable Property MovesPlanStatusDate() As Date Implements IFundRaisingProspectMovesPlan.MovesPlanStatusDate
			Get
				Return CDate(Getter("MovesPlanStatusDate"))
			End Get
			Set(ByVal Value As Date)
				Setter("MovesPlanStatusDate", Value)
			End Set
		End Property

		Public Overridable Property ProjectedPlanCompletionDate() As Date Implements IFundRaisingProspectMovesPlan.ProjectedPlanCompletionDate
			Get
				Return CDate(Getter("ProjectedPlanCompletionDate"))
			End Get
			Set(ByVal Value As Date)
				Setter("ProjectedPlanCompletionDate", Value)
			End Set
		End Property

		''' <summary>
		''' Separate stored amount from GiftGoalAmount. The two are not compared or linked in this
		''' class.
		''' </summary>
		Public Overridable Property GiftAmount() As Decimal Implements IFundRaisingProspectMovesPlan.GiftAmount
			Get
				Return CDec(Getter("GiftAmount"))
			End Get
			Set(ByVal Value As Decimal)
				Setter("GiftAmount", Value)
			End Set
		End Property

		Public Overridable Property GiftDate() As Date Implements IFundRaisingProspectMovesPlan.GiftDate
			Get
				Return CDate(Getter("GiftDate"))
			End Get
			Set(ByVal Value As Date)
				Setter("GiftDate", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property LeadVolunteerCustomer() As ICustomer Implements IFundRaisingProspectMovesPlan.LeadVolunteerCustomer
			Get
				Return CType(Getter("LeadVolunteerCustomer"), ICustomer)
			End Get
		End Property
		#End Region

		#Region " Custom Business Properties and Methods "  
		''' <summary>
		''' Reads and writes only _ValidatePlan, not the Getter/Setter store.
		''' </summary>
		Public Overridable Property ValidatePlan() As Boolean Implements IFundRaisingProspectMovesPlan.ValidatePlan
			Get
				Return _ValidatePlan
			End Get
			Set 
				_ValidatePlan = Value
			End Set
		End Property

		''' <summary>
		''' Returns the assembly-only field, which is an empty string until code in this assembly
		''' assigns it.
		''' </summary>
		Public Overridable ReadOnly Property FundraisingGiftOrderLineNumber As String Implements IFundRaisingProspectMovesPlan.FundraisingGiftOrderLineNumber
			Get
				Return _FundraisingGiftOrderLineNumber
			End Get
		End Property

		''' <summary>
		''' Reads and writes _ReciprocalIDs directly. The value is free text, and nothing here
		''' parses or checks it.
		''' </summary>
		Public Overridable Property ReciprocalIDs() As String Implements IFundRaisingProspectMovesPlan.ReciprocalIDs
			Get
				Return _ReciprocalIDs
			End Get
			Set
				_ReciprocalIDs = Value
			End Set
		End Property

		''' <summary>
		''' Returns _LastFirstName, which starts empty and has no public way to be set.
		''' </summary>
		Public Overridable ReadOnly Property LastFirstName As String Implements IFundRaisingProspectMovesPlan.LastFirstName
			Get
				Return _LastFirstName
			End Get
		End Property
        ''' <summary>
        ''' Always throws NotImplementedException, so a caller gets a result only from a derived
        ''' class that overrides this Overridable method.
        ''' </summary>
        Public Overridable Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateId As Long) As Boolean Implements IFundRaisingProspectMovesPlan.CreateMovesPlanTaskForProspect
            Throw New NotImplementedException(" CreateMovesPlanTaskForProspect is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This overload adds a template-validation argument and also always throws, so it likewise
        ''' needs an override to return anything.
        ''' </summary>
        Public Overridable Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateId As Long, ByVal ValidateTemplate As Boolean) As Boolean Implements IFundRaisingProspectMovesPlan.CreateMovesPlanTaskForProspect
            Throw New NotImplementedException(" CreateMovesPlanTaskForProspect is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Always throws here. Only an override can answer whether the plan is already assigned.
        ''' </summary>
        Public Overridable Function IsPlanAlreadyAssigned() As Boolean Implements IFundRaisingProspectMovesPlan.IsPlanAlreadyAssigned
            Throw New NotImplementedException(" IsPlanAlreadyAssigned is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
		#End Region

		#Region " Schema Property Descriptors "
		''' <summary>
		''' Shared, so it can be called without an instance, for example to build bound columns for
		''' the type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' VB array bounds are upper indexes, so this creates one slot, filled with the
			' BindableAttribute below.
			Dim Attributes(0) As Attribute
			' Upper bound 31 gives 32 slots, indexes 0 to 31. These match the 32 assignments that
			' follow.
			Dim Properties(31) As String

			Properties(0) = "FundRaisingProspectMovesPlanId"
			Properties(1) = "MasterCustomerId"
			Properties(2) = "SubCustomerId"
			Properties(3) = "FundRaisingMovesPlanTemplateId"
			Properties(4) = "OrganizationId"
			Properties(5) = "OrganizationUnitId"
			Properties(6) = "PrimaryContactMasterCustomerId"
			Properties(7) = "PrimaryContactSubCustomerId"
			Properties(8) = "PrimarySearchGroup"
			Properties(9) = "LeadVolunteerMasterCustomerId"
			Properties(10) = "LeadVolunteerSubCustomerId"
			Properties(11) = "Fund"
			Properties(12) = "Campaign"
			Properties(13) = "MovesPlanStageCode"
			Properties(14) = "MovesPlanStatusCode"
			Properties(15) = "ListCode"
			Properties(16) = "PriorityRatingCode"
			Properties(17) = "ProspectSource"
			Properties(18) = "GiftGoalAmount"
			Properties(19) = "CompletedFlag"
			Properties(20) = "AddedOn"
			Properties(21) = "AddedBy"
			Properties(22) = "ChangedOn"
			Properties(23) = "ChangedBy"
			Properties(24) = "ConcurrencyId"
			Properties(25) = "SolicitorMastCustId"
			Properties(26) = "SolicitorSubCustId"
			Properties(27) = "MovesPlanType"
			Properties(28) = "MovesPlanStatusDate"
			Properties(29) = "ProjectedPlanCompletionDate"
			Properties(30) = "GiftAmount"
			Properties(31) = "GiftDate"

			' Only properties marked Bindable(True) pass the filter passed to GetProperties.
			Attributes(0) = New BindableAttribute(true)

			' Note: We want to always return all properties for the complete filtered list of properties
			'       so that the Business Object's other attributes can then filter as needed.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingProspectMovesPlan)), Attributes ).Sort(Properties)
		End Function
		#End Region 

	End Class
End Namespace
