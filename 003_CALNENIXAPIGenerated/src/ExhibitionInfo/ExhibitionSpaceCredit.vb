Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.ListOfValues
Imports System.ComponentModel
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Namespace ExhibitionInfo	
	''' <summary>
	''' Item type of the ExhibitionSpaceCredits collection. Every field is read and written through
	''' Getter and Setter by its property name as a string, so renaming a property also means
	''' changing its string key and its entry in the PropertyDescriptors name list.
	''' </summary>
	<Serializable(), Description("Exhibition Space Credit")> _
	Public Class ExhibitionSpaceCredit
		Inherits BusinessObject
		Implements IExhibitionSpaceCredit		
		
	#Region " Class Level Constructors "
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceCredit object 
		''' </summary>
		Public Sub New ()
			' The constructors only forward to BusinessObject. Any setup for this type has to live
			' in the base or the schema, not here.
			MyBase.New
		End Sub
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceCredit object within a collection.
		''' </summary>
		''' <param name="Container"></param>
		Public Sub New (ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceCredit object within a collection from an existing data row.
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		Public Sub New (ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		
	#End Region 
		
	#Region " Schema Level Constructors "
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceCredit from an existing schema.
		''' </summary>
		''' <param name="Schema"></param>
		Public Sub New (ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		
	#End Region 
		
	#Region " Serialization "
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceCredit object by deserializing it from long term storage or the network.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		Public Sub New (ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Keeps the signature that deserialization uses to rebuild the object; the base reads
			' the stored state.
			MyBase.New(info, context)
		End Sub
		
	#End Region 
		
	#Region " Class Methods "
		
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Ties this item to its collection class, so change both together if either is
				' renamed.
				Return GetType(ExhibitionSpaceCredits)
			End Get
		End Property
		
    
	#End Region 
		
    #Region " Properties and Methods "
		
					
		''' <summary>
		''' This value property displays the ExhibitionSpaceCreditId
		''' </summary>
		''' <value>Long</value>
		''' <returns>Long</returns>
		Public Overridable Property ExhibitionSpaceCreditId As long Implements IExhibitionSpaceCredit.ExhibitionSpaceCreditId
			Get
				Return Me.Getter(Of long)("ExhibitionSpaceCreditId")
			End Get
			Set(Value As long)
				Me.Setter("ExhibitionSpaceCreditId", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the OrganizationId
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property OrganizationId As String Implements IExhibitionSpaceCredit.OrganizationId
			Get
				Return Me.Getter(Of String)("OrganizationId")
			End Get
			Set(Value As String)
				Me.Setter("OrganizationId", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the OrganizationUnitId
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property OrganizationUnitId As String Implements IExhibitionSpaceCredit.OrganizationUnitId
			Get
				Return Me.Getter(Of String)("OrganizationUnitId")
			End Get
			Set(Value As String)
				Me.Setter("OrganizationUnitId", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the MasterCustomerId
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property MasterCustomerId As String Implements IExhibitionSpaceCredit.MasterCustomerId
			Get
				Return Me.Getter(Of String)("MasterCustomerId")
			End Get
			Set(Value As String)
				Me.Setter("MasterCustomerId", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the SubCustomerId
		''' </summary>
		''' <value>Integer</value>
		''' <returns>Integer</returns>
		Public Overridable Property SubCustomerId As Integer Implements IExhibitionSpaceCredit.SubCustomerId
			Get
				Return Me.Getter(Of Integer)("SubCustomerId")
			End Get
			Set(Value As Integer)
				Me.Setter("SubCustomerId", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the OrderNumber
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property OrderNumber As String Implements IExhibitionSpaceCredit.OrderNumber
			Get
				Return Me.Getter(Of String)("OrderNumber")
			End Get
			Set(Value As String)
				Me.Setter("OrderNumber", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the OrderLineNumber
		''' </summary>
		''' <value>Integer</value>
		''' <returns>Integer</returns>
		Public Overridable Property OrderLineNumber As Integer Implements IExhibitionSpaceCredit.OrderLineNumber
			Get
				Return Me.Getter(Of Integer)("OrderLineNumber")
			End Get
			Set(Value As Integer)
				Me.Setter("OrderLineNumber", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the ShowCode
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property ShowCode As String Implements IExhibitionSpaceCredit.ShowCode
			Get
				Return Me.Getter(Of String)("ShowCode")
			End Get
			Set(Value As String)
				Me.Setter("ShowCode", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the LinkedOrderNumber
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property LinkedOrderNumber As String Implements IExhibitionSpaceCredit.LinkedOrderNumber
			Get
				Return Me.Getter(Of String)("LinkedOrderNumber")
			End Get
			Set(Value As String)
				Me.Setter("LinkedOrderNumber", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the LinkedOrderLineNumber
		''' </summary>
		''' <value>Integer</value>
		''' <returns>Integer</returns>
		Public Overridable Property LinkedOrderLineNumber As Integer Implements IExhibitionSpaceCredit.LinkedOrderLineNumber
			Get
				Return Me.Getter(Of Integer)("LinkedOrderLineNumber")
			End Get
			Set(Value As Integer)
				Me.Setter("LinkedOrderLineNumber", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the LinkedShowCode
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property LinkedShowCode As String Implements IExhibitionSpaceCredit.LinkedShowCode
			Get
				Return Me.Getter(Of String)("LinkedShowCode")
			End Get
			Set(Value As String)
				Me.Setter("LinkedShowCode", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the ActionCode
		''' </summary>
		''' <value>ICode</value>
		''' <returns>ICode</returns>
		Public Overridable Property ActionCode As ICode Implements IExhibitionSpaceCredit.ActionCode
			Get
				Return Me.Getter(Of ICode)("ActionCode")
			End Get
			Set(Value As ICode)
				Me.Setter("ActionCode", Value)
			End Set
		End Property
		
		''' <summary>
		''' This property has no Implements clause, so it is reachable only through the class type,
		''' not through IExhibitionSpaceCredit.
		''' </summary>
		Public Property ActionCodeString As String
			Get
				' Reads the same ActionCode key as the ActionCode property, with the extra True
				' argument; both properties must keep the same key string.
				Return Me.Getter(Of String)("ActionCode", True)
			End Get
			Set(Value As String)
				' The new value is looked up in the list of the current ActionCode, so ActionCode
				' must already hold an object. If it is Nothing, this line throws a
				' NullReferenceException.
				Me.ActionCode = Me.ActionCode.List(Value).ToCodeObject()
			End Set
		End Property
		
		''' <summary>
		''' This value property displays the CreditAmount
		''' </summary>
		''' <value>Decimal</value>
		''' <returns>Decimal</returns>
		Public Overridable Property CreditAmount As decimal Implements IExhibitionSpaceCredit.CreditAmount
			Get
				Return Me.Getter(Of decimal)("CreditAmount")
			End Get
			Set(Value As decimal)
				Me.Setter("CreditAmount", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the TransactionDate
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		Public Overridable Property TransactionDate As Date Implements IExhibitionSpaceCredit.TransactionDate
			Get
				Return Me.Getter(Of Date)("TransactionDate")
			End Get
			Set(Value As Date)
				Me.Setter("TransactionDate", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the ARTransactionFlag
		''' </summary>
		''' <value>Boolean</value>
		''' <returns>Boolean</returns>
		Public Overridable Property ARTransactionFlag As Boolean Implements IExhibitionSpaceCredit.ARTransactionFlag
			Get
				Return Me.Getter(Of Boolean)("ARTransactionFlag")
			End Get
			Set(Value As Boolean)
				Me.Setter("ARTransactionFlag", Value)
			End Set
		End Property
					
		''' <summary>
		''' This value property displays the person who added the record.
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable ReadOnly Property AddedBy As String Implements IExhibitionSpaceCredit.AddedBy
			Get
				' The audit fields and ConcurrencyId have no setter, so callers cannot change them
				' through this object.
				Return Getter(Of String)("AddedBy")
			End Get
		End Property
					
		''' <summary>
		''' This value property displays the date the record was added.
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		Public Overridable ReadOnly Property AddedOn As Date Implements IExhibitionSpaceCredit.AddedOn
			Get
				Return Getter(Of Date)("AddedOn")
			End Get
		End Property
					
		''' <summary>
		''' This value property displays the person who last modified the record.
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable ReadOnly Property ChangedBy As String Implements IExhibitionSpaceCredit.ChangedBy
			Get
				Return Getter(Of String)("ChangedBy")
			End Get
		End Property
					
		''' <summary>
		''' This value property displasy the date the record was last modified.
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		Public Overridable ReadOnly Property ChangedOn As Date Implements IExhibitionSpaceCredit.ChangedOn
			Get
				Return Getter(Of Date)("ChangedOn")
			End Get
		End Property
					
		''' <summary>
		''' This value property displays the concurrency ID.
		''' </summary>
		''' <value>Long</value>
		''' <returns>Long</returns>
		Public Overridable ReadOnly Property ConcurrencyId As long Implements IExhibitionSpaceCredit.ConcurrencyId
			Get
				Return Getter(Of long)("ConcurrencyId")
			End Get
		End Property
					
		''' <summary>
		''' This value property displays the Comments
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		Public Overridable Property Comments As String Implements IExhibitionSpaceCredit.Comments
			Get
				Return Me.Getter(Of String)("Comments")
			End Get
			Set(Value As String)
				Me.Setter("Comments", Value)
			End Set
		End Property
					
		''' <summary>
		''' This list property displays information about the OrderDetail.
		''' </summary>
		''' <returns>IOrderDetail</returns>
		Public Overridable ReadOnly Property LinkedOrderDetail As IOrderDetail Implements IExhibitionSpaceCredit.LinkedOrderDetail
			Get
				' Read-only reference fetched by name like the value fields. It is not in the
				' PropertyDescriptors name list.
				Return Me.Getter(Of IOrderDetail)("LinkedOrderDetail")
			End Get
		End Property
		
		''' <summary>
		''' Returns a PropertyDescriptorCollection of this objet.  This method return all of the
		''' properties that have the Bindable(True) attribute set as part of their declaration.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			
			' Fixes the order of the returned descriptors. Each entry must match a property name
			' exactly, and LinkedOrderDetail and ActionCodeString are not listed.
			Dim sOrder() As String = { _
				"ExhibitionSpaceCreditId", _
				"OrganizationId", _
				"OrganizationUnitId", _
				"MasterCustomerId", _
				"SubCustomerId", _
				"OrderNumber", _
				"OrderLineNumber", _
				"ShowCode", _
				"LinkedOrderNumber", _
				"LinkedOrderLineNumber", _
				"LinkedShowCode", _
				"ActionCode", _
				"CreditAmount", _
				"TransactionDate", _
				"ARTransactionFlag", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId", _
				"Comments" _
				 }
			' A one-element filter holding Bindable(True), so properties without that attribute
			' are left out of the result.
			Dim ogFilter(0) As Attribute
			ogFilter(0) = New BindableAttribute(True)
			' The type comes from App.GetAPITypeForInterface rather than
			' GetType(ExhibitionSpaceCredit), so the descriptors belong to whatever type App maps
			' the interface to.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IExhibitionSpaceCredit)),Ogfilter).Sort(sOrder)
			
		End Function		
		
    #End Region 
		
	End Class
	
End Namespace
