' Defines a serializable business object that ties a product to a customer record. It carries
' identifiers, relation, status, grade and category code values, scheduling integers,
' abstract-submission fields and audit fields. Nearly every property reads and writes through the
' base class Getter and Setter using a string key equal to its own name, so those values live in
' the base object's storage and not in fields here. Only IsCusRelationCodeValid and LabelName come
' from Friend fields. Each code property has a String companion that reads a text form and writes
' by looking the text up in the current code's List, while the shared PropertyDescriptors method
' supplies bindable descriptors in a fixed order.
Imports System.Runtime.Serialization
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports CALNENIX.API.Core
Namespace ProductInfo
<Description("Product Related Customer")> _
<Serializable()> _
Public Class ProductRelatedCustomer
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer

#Region "Fields"

	''' <summary>
	''' Kept in a plain Friend field instead of through Setter, so only code in the same assembly
	''' can assign it, and it is not one of the keyed values; it reads False until assigned.
	''' </summary>
	Friend _IsCusRelationCodeValid As Boolean
	''' <summary>
	''' Starts as String.Empty so LabelName returns an empty string, not Nothing, until assembly
	''' code assigns it.
	''' </summary>
	Friend _LabelName As String = String.Empty

#End Region

#Region "Constructors"

	''' <summary>
	''' Runs only the implicit base parameterless constructor; no container, row or schema is
	''' attached.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so the base class decides what backing data a container-owned
		' object starts with.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		' Hands an existing DataRow and its owning collection to the base class, for objects built
		' from loaded data.
		MyBase.New(Container, Row)
	End Sub

#End Region

#Region "BO Specific Implementation"

#Region "Constructors"

	Public Sub New(ByVal Schema As ISchema)
		' Builds from a schema instead of a container, leaving all setup to the base class.
		MyBase.New(Schema)
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Serves deserialization of this Serializable type and delegates all restoring of state to
		' the base constructor; this class adds nothing of its own here.
		MyBase.New(info, context)
	End Sub

#End Region

#Region "Properties"

	''' <summary>
	''' Tells the base class which collection type owns these objects.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CALNENIX.API.Generated.ProductInfo.ProductRelatedCustomers)
		End Get
	End Property

	''' <summary>
	''' Each key string passed to Getter and Setter matches its property name exactly, and
	''' PropertyDescriptors sorts by those same names, so a rename has to change all three together.
	''' </summary>
	Public Overridable Property ProductId() As Long Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.ProductId
		Get
			' CType turns a stored Nothing into 0, while a DBNull.Value would throw
			' InvalidCastException.
			Return CType(Getter("ProductId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' The property, its key and its sortOrder entry all spell CusrelationCode with a lowercase r,
	''' while the interface member is CusRelationCode; VB names ignore case, so Implements still
	''' binds.
	''' </summary>
	Public Overridable Property CusrelationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.CusRelationCode
		Get
			Return CType(Getter("CusrelationCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CusrelationCode", Value)
		End Set
	End Property

	''' <summary>
	''' Not part of the interface; a text view of CusrelationCode for callers that work with
	''' strings.
	''' </summary>
	Public Property CusrelationCodeString() As String
		Get
			' Uses the two-argument Getter overload with True and casts the result to String,
			' unlike the one-argument call in the typed property.
			Return CType(Getter("CusrelationCode",True), String)
		End Get
		Set(ByVal value As String)
			' Reads the current CusrelationCode to reach its List, looks value up there and
			' converts the match with ToCodeObject, then assigns through the typed property so the
			' write still passes through Setter.
			CusrelationCode = CusrelationCode.List(value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property RelationStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.RelationStatusCode
		Get
			Return CType(Getter("RelationStatusCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("RelationStatusCode", Value)
		End Set
	End Property

	Public Property RelationStatusCodeString() As String
		Get
			Return CType(Getter("RelationStatusCode",True), String)
		End Get
		Set(ByVal value As String)
			' Same lookup as CusrelationCodeString, resolved through the List of the current
			' RelationStatusCode.
			RelationStatusCode = RelationStatusCode.List(value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property GradeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.GradeCode
		Get
			Return CType(Getter("GradeCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("GradeCode", Value)
		End Set
	End Property

	Public Property GradeCodeString() As String
		Get
			Return CType(Getter("GradeCode",True), String)
		End Get
		Set(ByVal value As String)
			' Same lookup pattern, resolved through the List of the current GradeCode.
			GradeCode = GradeCode.List(value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property Evaluation() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.Evaluation
		Get
			Return CType(Getter("Evaluation"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Evaluation", Value)
		End Set
	End Property

	Public Overridable Property StartTimeOffset() As Integer Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.StartTimeOffset
		Get
			Return CType(Getter("StartTimeOffset"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("StartTimeOffset", Value)
		End Set
	End Property

	Public Overridable Property Duration() As Integer Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.Duration
		Get
			Return CType(Getter("Duration"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("Duration", Value)
		End Set
	End Property

	''' <summary>
	''' No setter here, so callers can only read the audit values held in the base object's storage.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AddedOn
		Get
			' CType of a stored Nothing gives the default DateTime value, not an error.
			Return CType(Getter("AddedOn"), DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	Public Overridable Property AbstractVersionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AbstractVersionCode
		Get
			Return CType(Getter("AbstractVersionCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("AbstractVersionCode", Value)
		End Set
	End Property

	Public Property AbstractVersionCodeString() As String
		Get
			Return CType(Getter("AbstractVersionCode",True), String)
		End Get
		Set(ByVal value As String)
			' Same lookup pattern, resolved through the List of the current AbstractVersionCode.
			AbstractVersionCode = AbstractVersionCode.List(value).ToCodeObject()
		End Set
	End Property

	Public Overridable ReadOnly Property IsCusRelationCodeValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.IsCusRelationCodeValid
		Get
			' Returns the Friend field directly and bypasses Getter, so it reflects whatever
			' assembly code last assigned.
			Return _IsCusRelationCodeValid
		End Get
	End Property

	Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.Customer
		Get
			' Read-only related object fetched by the key Customer; neither it nor Product appears
			' in the sortOrder list.
			Return CType(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.Product
		Get
			Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
		End Get
	End Property

	Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.LabelName
		Get
			Return _LabelName
		End Get
	End Property

	Public Overridable Property Subsystem() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.Subsystem
		Get
			Return CType(Getter("Subsystem"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Subsystem", Value)
		End Set
	End Property

	Public Overridable Property AbstractSubmissionId() As Long Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AbstractSubmissionId
		Get
			Return CType(Getter("AbstractSubmissionId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AbstractSubmissionId", Value)
		End Set
	End Property

	Public Overridable Property AbstractSubmissionAuthorId() As Long Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AbstractSubmissionAuthorId
		Get
			Return CType(Getter("AbstractSubmissionAuthorId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AbstractSubmissionAuthorId", Value)
		End Set
	End Property

	Public Overridable Property PresentingAuthorFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.PresentingAuthorFlag
		Get
			' CType of a stored Nothing yields False here.
			Return CType(Getter("PresentingAuthorFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("PresentingAuthorFlag", Value)
		End Set
	End Property

	Public Overridable Property PresentingTitle() As String Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.PresentingTitle
		Get
			Return CType(Getter("PresentingTitle"), String)
		End Get
		Set(ByVal Value As String)
			Setter("PresentingTitle", Value)
		End Set
	End Property

	Public Overridable Property AbstractId() As Long Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.AbstractId
		Get
			Return CType(Getter("AbstractId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AbstractId", Value)
		End Set
	End Property

	Public Overridable Property WebEnabled() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.WebEnabled
		Get
			Return CType(Getter("WebEnabled"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("WebEnabled", Value)
		End Set
	End Property

	Public Overridable Property CusRelationCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.CusRelationCategoryCode
		Get
			Return CType(Getter("CusRelationCategoryCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("CusRelationCategoryCode", Value)
		End Set
	End Property

	Public Property CusRelationCategoryCodeString() As String
		Get
			Return CType(Getter("CusRelationCategoryCode",True), String)
		End Get
		Set(ByVal value As String)
			' Same lookup pattern, resolved through the List of the current
			' CusRelationCategoryCode.
			CusRelationCategoryCode = CusRelationCategoryCode.List(value).ToCodeObject()
		End Set
	End Property

#End Region

#Region "Methods"

	Public Overridable Function SetFieldsReadOnly() As Boolean Implements CALNENIX.API.ProductInfo.IProductRelatedCustomer.SetFieldsReadOnly
		' Always throws NotImplementedException, so a caller only gets a result when a derived
		' class overrides this Overridable method.
		Throw New System.NotImplementedException(" SetFieldsReadOnly is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

#End Region

#Region "Class Level Methods"

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' An upper bound of 22 gives 23 slots, indices 0 to 22, one for each name below; adding a
		' name means raising the bound.
		Dim sortOrder(22) As String
		Dim attributes(0) As System.Attribute
		sortOrder(0) = "ProductId"
		sortOrder(1) = "MasterCustomerId"
		sortOrder(2) = "SubCustomerId"
		sortOrder(3) = "CusrelationCode"
		sortOrder(4) = "RelationStatusCode"
		sortOrder(5) = "GradeCode"
		sortOrder(6) = "Evaluation"
		sortOrder(7) = "StartTimeOffset"
		sortOrder(8) = "Duration"
		sortOrder(9) = "AddedBy"
		sortOrder(10) = "AddedOn"
		sortOrder(11) = "ChangedBy"
		sortOrder(12) = "ChangedOn"
		sortOrder(13) = "ConcurrencyId"
		sortOrder(14) = "AbstractVersionCode"
		sortOrder(15) = "Subsystem"
		sortOrder(16) = "AbstractSubmissionId"
		sortOrder(17) = "AbstractSubmissionAuthorId"
		sortOrder(18) = "PresentingAuthorFlag"
		sortOrder(19) = "PresentingTitle"
		sortOrder(20) = "AbstractId"
		sortOrder(21) = "WebEnabled"
		sortOrder(22) = "CusRelationCategoryCode"
		Dim properties As PropertyDescriptorCollection
		' The one-element array holds BindableAttribute(True), which is the attribute filter
		' handed to App.TypeCache.GetProperties.
		attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' The interface type goes through GetAPITypeForInterface first, and the cache inspects the
		' type that call returns.
		properties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomer)), attributes)
		' Sort returns a new collection with the named descriptors first in array order, so
		' ProductId comes first and CusRelationCategoryCode 23rd; any other returned descriptor,
		' such as Customer or LabelName, follows alphabetically, and names with no descriptor are
		' skipped.
		Return properties.Sort(sortOrder)
	End Function
#End Region

#End Region

End Class

End Namespace
