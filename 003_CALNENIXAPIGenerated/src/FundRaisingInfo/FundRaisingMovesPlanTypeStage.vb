Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

''' <summary>
''' The Description text is the display name for this record type.
''' </summary>
<Serializable, Description("Fund Raising Moves Plan Type Stage")> _
Public Class FundRaisingMovesPlanTypeStage
	Inherits BusinessObject
	Implements IFundRaisingMovesPlanTypeStage


#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Attaches the object to a collection without a data row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' The deserialization constructor goes with the Serializable attribute; removing it breaks
	''' restoring serialized instances.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

	Public Overrides ReadOnly Property ContainerType As Type
		Get
			' Names the collection type that holds these records.
			Return GetType(FundRaisingMovesPlanTypeStages)
		End Get
	End Property

	Public Overridable Property FundRaisingMovesPlanTypeStageId As System.Decimal Implements IFundRaisingMovesPlanTypeStage.FundRaisingMovesPlanTypeStageId
		Get
			Return CType(Getter("FundRaisingMovesPlanTypeStageId"), System.Decimal)
		End Get
		Set(ByVal Value As System.Decimal)
			Setter("FundRaisingMovesPlanTypeStageId", Value)
		End Set
	End Property

	Public Overridable Property SortOrder As System.Int32 Implements IFundRaisingMovesPlanTypeStage.SortOrder
		Get
			Return CType(Getter("SortOrder"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			Setter("SortOrder", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId As System.String Implements IFundRaisingMovesPlanTypeStage.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), System.String)
		End Get
		Set(ByVal Value As System.String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId As System.String Implements IFundRaisingMovesPlanTypeStage.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), System.String)
		End Get
		Set(ByVal Value As System.String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property MovesPlanType As System.String Implements IFundRaisingMovesPlanTypeStage.MovesPlanType
		Get
			Return CType(Getter("MovesPlanType"), System.String)
		End Get
		Set(ByVal Value As System.String)
			Setter("MovesPlanType", Value)
		End Set
	End Property

	Public Overridable Property MovesStageCode As ICode Implements IFundRaisingMovesPlanTypeStage.MovesStageCode
		Get
			Return CType(Getter("MovesStageCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("MovesStageCode", Value)
		End Set
	End Property

	Public Property MovesStageCodeString As String Implements IFundRaisingMovesPlanTypeStage.MovesStageCodeString
		Get
			' Reads the same MovesStageCode column as the code object, but as a string.
			Return CType(Getter("MovesStageCode", True), String)
		End Get
		Set(ByVal Value As String)
			' The new code is looked up through the list of the current MovesStageCode, so that
			' property must already hold a code object before this setter runs.
			Me.MovesStageCode = Me.MovesStageCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property PipelinePercent As System.Decimal Implements IFundRaisingMovesPlanTypeStage.PipelinePercent
		Get
			Return CType(Getter("PipelinePercent"), System.Decimal)
		End Get
		Set(ByVal Value As System.Decimal)
			Setter("PipelinePercent", Value)
		End Set
	End Property

	Public Overridable Property ActiveFlag As System.Boolean Implements IFundRaisingMovesPlanTypeStage.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), System.Boolean)
		End Get
		Set(ByVal Value As System.Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property

	''' <summary>
	''' The audit fields and ConcurrencyId have no setter, so this class cannot assign them.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IFundRaisingMovesPlanTypeStage.AddedOn
		Get
			Return CType(Getter("AddedOn"), System.DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedBy As System.String Implements IFundRaisingMovesPlanTypeStage.AddedBy
		Get
			Return CType(Getter("AddedBy"), System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IFundRaisingMovesPlanTypeStage.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), System.DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As System.String Implements IFundRaisingMovesPlanTypeStage.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IFundRaisingMovesPlanTypeStage.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), System.Int64)
		End Get
	End Property

	Public Overridable Property PreventRecursion As Boolean Implements IFundRaisingMovesPlanTypeStage.PreventRecursion
		Get
			Return _PreventRecursion
		End Get
		Set(ByVal Value As Boolean)
			_PreventRecursion = Value
		End Set
	End Property
	''' <summary>
	''' Kept as a Friend field so code in this assembly can set the flag without going through the
	''' overridable property.
	''' </summary>
	Friend _PreventRecursion As Boolean

	''' <remarks>This is stubbed out here, but we have to implement the real thing in the base.  The reason for this is that the code generator
	''' assumes that every interface is for a 'Header' class of a 1:M relationship - when in reality we have some (like this) that are interfaces
	''' for joining classes that actually join two 1:M relationships to say each B is in N of A, or each A has N of B.  But we have to hand code those interfaces.
	''' This results in a broken generated class.  However, if we stub it out enough to comile, then we can fix it in the same way we have to fix that interface,
	''' by implementing it in the corresponding 'named' object in base. (For Example, Alert)</remarks>
	Public Overridable Overloads Sub MoveSortOrderDown() Implements IFundRaisingMovesPlanTypeStage.MoveSortOrderDown
		' Every call here throws, so anything that moves stages must go through an override in a
		' derived class.
		Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub


	''' <remarks>This is stubbed out here, but we have to implement the real thing in the base.  The reason for this is that the code generator
	''' assumes that every interface is for a 'Header' class of a 1:M relationship - when in reality we have some (like this) that are interfaces
	''' for joining classes that actually join two 1:M relationships to say each B is in N of A, or each A has N of B.  But we have to hand code those interfaces.
	''' This results in a broken generated class.  However, if we stub it out enough to comile, then we can fix it in the same way we have to fix that interface,
	''' by implementing it in the corresponding 'named' object in base. (For Example, Alert)</remarks>
	Public Overridable Overloads Sub MoveSortOrderUp() Implements IFundRaisingMovesPlanTypeStage.MoveSortOrderUp
		Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub



	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		' The upper bound is 12 (&HC), so the array holds 13 names, one per persisted column;
		' growing the list means raising this bound too.
		Dim RetVal(&HC) As String
		Dim Attributes(0) As Attribute

		RetVal(&H0) = "FundRaisingMovesPlanTypeStageId"
		RetVal(&H1) = "SortOrder"
		RetVal(&H2) = "OrganizationId"
		RetVal(&H3) = "OrganizationUnitId"
		RetVal(&H4) = "MovesPlanType"
		RetVal(&H5) = "MovesStageCode"
		RetVal(&H6) = "PipelinePercent"
		RetVal(&H7) = "ActiveFlag"
		RetVal(&H8) = "AddedOn"
		RetVal(&H9) = "AddedBy"
		RetVal(&HA) = "ChangedOn"
		RetVal(&HB) = "ChangedBy"
		RetVal(&HC) = "ConcurrencyId"

		Attributes(0) = New BindableAttribute(True)
		' Only properties carrying Bindable(True) are kept, and Sort puts them in the order of
		' RetVal. MovesStageCodeString and PreventRecursion are not named there, so they have no
		' fixed position.
		Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingMovesPlanTypeStage)), Attributes).Sort(RetVal)

	End Function


End Class
End Namespace
