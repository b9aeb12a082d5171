' Represents one award program condition as a business object whose typed properties read and
' write named values through the inherited Getter and Setter. The names passed there are the same
' Name values that AwardProgramConditions.InitializeSchema maps to columns of
' AWD_PROGRAM_CONDITION, so a rename must change both files. ContainerType ties each item to that
' collection type. The audit and concurrency values have only getters here. PropertyDescriptors
' returns the bindable properties of the type that App maps to IAwardProgramCondition, in a fixed
' order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace AwardInfo
	<Serializable(), _
	  Description("Award Program Condition")> _
	Public Class AwardProgramCondition
		Inherits BusinessObject
		Implements IAwardProgramCondition

#Region " Factory Methods "
		Public Sub New()
		End Sub
		''' <summary>
		''' Passes Nothing as the row, so the object starts without a backing DataRow, unlike the
		''' overload below that hands its row to the base.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.new(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		''' <summary>
		''' Names the collection type that holds these items, so the base class can link an item to
		''' AwardProgramConditions.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(AwardProgramConditions)
			End Get
		End Property

		Public Overridable Property OrganizationId() As String Implements IAwardProgramCondition.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements IAwardProgramCondition.OrganizationUnitId
			Get
				Return CStr(Getter("OrganizationUnitId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property AwardConditionId() As Long Implements IAwardProgramCondition.AwardConditionId
			Get
				Return CLng(Getter("AwardConditionId"))
			End Get
			Set(ByVal Value As Long)
				Setter("AwardConditionId", Value)
			End Set
		End Property

		Public Overridable Property AwardId() As Long Implements IAwardProgramCondition.AwardId
			Get
				Return CLng(Getter("AwardId"))
			End Get
			Set(ByVal Value As Long)
				Setter("AwardId", Value)
			End Set
		End Property

		Public Overridable Property Description() As String Implements IAwardProgramCondition.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so callers
		''' can read them but only code outside this class can fill them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IAwardProgramCondition.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements IAwardProgramCondition.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements IAwardProgramCondition.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements IAwardProgramCondition.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAwardProgramCondition.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		Public Overridable Property SortOrder() As Integer Implements IAwardProgramCondition.SortOrder
			Get
				Return CInt(Getter("SortOrder"))
			End Get
			Set(ByVal Value As Integer)
				Setter("SortOrder", Value)
			End Set
		End Property

		Public Overridable Property ConditionTypeCode() As ICode Implements IAwardProgramCondition.ConditionTypeCode
			Get
				Return DirectCast(Getter("ConditionTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ConditionTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' Gives a string view of ConditionTypeCode: reading uses the two-argument Getter on the
		''' same name, and writing looks Value up through the current code object's List and stores
		''' the resulting code object through the ICode property.
		''' </summary>
		Public Property ConditionTypeCodeString() As String Implements IAwardProgramCondition.ConditionTypeCodeString
			Get
				Return CStr(Getter("ConditionTypeCode", True))
			End Get
			Set(ByVal Value As String)
				Me.ConditionTypeCode = ConditionTypeCode.List(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' Reads the properties marked Bindable(True) from App.TypeCache for the API type mapped to
		''' the interface, then sorts them into the Props order. For example, SortOrder comes before
		''' ConditionTypeCode whatever order the cache returns.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim Props() As String = {"OrganizationId", "OrganizationUnitId", _
					  "AwardConditionId", "AwardId", "Description", "AddedBy", _
					  "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "SortOrder", "ConditionTypeCode"}
			Dim Attributes() As System.Attribute = _
			 {New BindableAttribute(True)}
			Dim Coll As PropertyDescriptorCollection
			Coll = App.TypeCache.GetProperties( _
			  App.GetAPITypeForInterface(GetType(IAwardProgramCondition)), _
			  Attributes)
			Return Coll.Sort(Props)
		End Function

	End Class
End Namespace
