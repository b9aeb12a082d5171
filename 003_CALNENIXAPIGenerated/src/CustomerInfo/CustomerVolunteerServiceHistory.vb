' Exposes one customer volunteer service history record as a bindable business object. Each value
' is stored and fetched by column name through the inherited Getter and Setter, so the property
' names double as the keys of the underlying data. The constructors pass a collection, a data row,
' a schema or serialization data straight to the base class. Coded fields come in pairs: an ICode
' property, and a string property that reads the text form and writes by looking the text up in
' the current code's list. Audit and concurrency values are read-only here, and
' PropertyDescriptors supplies the bound column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
	''' <summary>
	''' Serializable, together with the SerializationInfo constructor below, lets instances be
	''' rebuilt from serialized data by the base class.
	''' </summary>
	<Serializable(), Description("Customer Volunteer Service History")>
	Public Class CustomerVolunteerServiceHistory
		Inherits BusinessObject
		Implements ICustomerVolunteerServiceHistory
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Attaches the record to a collection without a data row; the base receives Nothing for
		''' the row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Reports CustomerVolunteerServiceHistories as the collection type that matches this
		''' record.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type Implements ICustomerVolunteerServiceHistory.ContainerType
			Get
				Return GetType(CustomerVolunteerServiceHistories)
			End Get
		End Property
		''' <summary>
		''' The key string given to Getter and Setter must match the column name exactly. Renaming
		''' the property without changing the key would break the link to the stored value.
		''' </summary>
		Public Overridable Property CustomerVolunteerServiceHistoryId() As Long Implements ICustomerVolunteerServiceHistory.CustomerVolunteerServiceHistoryId
			Get
				Return Me.Getter("CustomerVolunteerServiceHistoryId")
			End Get
			Set(ByVal Value As Long)
				Me.Setter("CustomerVolunteerServiceHistoryId", Value)
			End Set
		End Property
		Public Overridable Property OrganizationId() As String Implements ICustomerVolunteerServiceHistory.OrganizationId
			Get
				Return Me.Getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationId", Value)
			End Set
		End Property
		Public Overridable Property OrganizationUnitId() As String Implements ICustomerVolunteerServiceHistory.OrganizationUnitId
			Get
				Return Me.Getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationUnitId", Value)
			End Set
		End Property
		Public Overridable Property MasterCustomerId() As String Implements ICustomerVolunteerServiceHistory.MasterCustomerId
			Get
				Return Me.Getter("MasterCustomerId")
			End Get
			Set(ByVal Value As String)
				Me.Setter("MasterCustomerId", Value)
			End Set
		End Property
		Public Overridable Property SubCustomerId() As Integer Implements ICustomerVolunteerServiceHistory.SubCustomerId
			Get
				Return Me.Getter("SubCustomerId")
			End Get
			Set(ByVal Value As Integer)
				Me.Setter("SubCustomerId", Value)
			End Set
		End Property
		Public Overridable Property VolunteerTypeCode() As ICode Implements ICustomerVolunteerServiceHistory.VolunteerTypeCode
			Get
				Return Me.Getter("VolunteerTypeCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("VolunteerTypeCode", Value)
			End Set
		End Property
		''' <summary>
		''' Reading passes True to Getter to get the code's text form instead of the ICode object.
		''' </summary>
		Public Property VolunteerTypeCodeString() As String Implements ICustomerVolunteerServiceHistory.VolunteerTypeCodeString
			Get
				Return Me.Getter("VolunteerTypeCode", True)
			End Get
			Set(ByVal Value As String)
				' Looks Value up in the List of the code object currently held and converts the
				' entry back to a code object. A code object must therefore already be present,
				' and the result is stored through the ICode property and so through Setter.
				VolunteerTypeCode = VolunteerTypeCode.List(Value).ToCodeObject
			End Set
		End Property
		Public Overridable Property VolunteerClassCode() As ICode Implements ICustomerVolunteerServiceHistory.VolunteerClassCode
			Get
				Return Me.Getter("VolunteerClassCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("VolunteerClassCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same read and write pattern as VolunteerTypeCodeString, applied to
		''' VolunteerClassCode.
		''' </summary>
		Public Property VolunteerClassCodeString() As String Implements ICustomerVolunteerServiceHistory.VolunteerClassCodeString
			Get
				Return Me.Getter("VolunteerClassCode", True)
			End Get
			Set(ByVal Value As String)
				VolunteerClassCode = VolunteerClassCode.List(Value).ToCodeObject
			End Set
		End Property
		''' <summary>
		''' The result of Getter is converted to Date on return, and the setter stores the Date
		''' under the same key.
		''' </summary>
		Public Overridable Property ServiceStartDate() As Date Implements ICustomerVolunteerServiceHistory.ServiceStartDate
			Get
				Return Me.Getter("ServiceStartDate")
			End Get
			Set(ByVal Value As Date)
				Me.Setter("ServiceStartDate", Value)
			End Set
		End Property
		Public Overridable Property ServiceEndDate() As Date Implements ICustomerVolunteerServiceHistory.ServiceEndDate
			Get
				Return Me.Getter("ServiceEndDate")
			End Get
			Set(ByVal Value As Date)
				Me.Setter("ServiceEndDate", Value)
			End Set
		End Property
		Public Overridable Property SecurityLevelCode() As ICode Implements ICustomerVolunteerServiceHistory.SecurityLevelCode
			Get
				Return Me.Getter("SecurityLevelCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("SecurityLevelCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same text lookup as the other code-string properties, here against the current
		''' SecurityLevelCode list.
		''' </summary>
		Public Property SecurityLevelCodeString() As String Implements ICustomerVolunteerServiceHistory.SecurityLevelCodeString
			Get
				Return Me.Getter("SecurityLevelCode", True)
			End Get
			Set(ByVal Value As String)
				SecurityLevelCode = SecurityLevelCode.List(Value).ToCodeObject
			End Set
		End Property
		Public Overridable Property VolunteerLevelCode() As ICode Implements ICustomerVolunteerServiceHistory.VolunteerLevelCode
			Get
				Return Me.Getter("VolunteerLevelCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("VolunteerLevelCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same pattern for VolunteerLevelCode; the write depends on an existing
		''' VolunteerLevelCode to supply the list.
		''' </summary>
		Public Property VolunteerLevelCodeString() As String Implements ICustomerVolunteerServiceHistory.VolunteerLevelCodeString
			Get
				Return Me.Getter("VolunteerLevelCode", True)
			End Get
			Set(ByVal Value As String)
				VolunteerLevelCode = VolunteerLevelCode.List(Value).ToCodeObject
			End Set
		End Property
		Public Overridable Property TerminationReasonCode() As ICode Implements ICustomerVolunteerServiceHistory.TerminationReasonCode
			Get
				Return Me.Getter("TerminationReasonCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("TerminationReasonCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same pattern for TerminationReasonCode.
		''' </summary>
		Public Property TerminationReasonCodeString() As String Implements ICustomerVolunteerServiceHistory.TerminationReasonCodeString
			Get
				Return Me.Getter("TerminationReasonCode", True)
			End Get
			Set(ByVal Value As String)
				TerminationReasonCode = TerminationReasonCode.List(Value).ToCodeObject
			End Set
		End Property
		Public Overridable Property VolunteerServiceSourceCode() As ICode Implements ICustomerVolunteerServiceHistory.VolunteerServiceSourceCode
			Get
				Return Me.Getter("VolunteerServiceSourceCode")
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("VolunteerServiceSourceCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same pattern for VolunteerServiceSourceCode.
		''' </summary>
		Public Property VolunteerServiceSourceCodeString() As String Implements ICustomerVolunteerServiceHistory.VolunteerServiceSourceCodeString
			Get
				Return Me.Getter("VolunteerServiceSourceCode", True)
			End Get
			Set(ByVal Value As String)
				VolunteerServiceSourceCode = VolunteerServiceSourceCode.List(Value).ToCodeObject
			End Set
		End Property
		Public Overridable Property Comments() As String Implements ICustomerVolunteerServiceHistory.Comments
			Get
				Return Me.Getter("Comments")
			End Get
			Set(ByVal Value As String)
				Me.Setter("Comments", Value)
			End Set
		End Property
		''' <summary>
		''' The audit fields have no setter here, so this class only exposes whatever values Getter
		''' holds for them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerVolunteerServiceHistory.AddedBy
			Get
				Return Me.Getter("AddedBy")
			End Get
		End Property
		Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerVolunteerServiceHistory.AddedOn
			Get
				Return Me.Getter("AddedOn")
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerVolunteerServiceHistory.ChangedBy
			Get
				Return Me.Getter("ChangedBy")
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerVolunteerServiceHistory.ChangedOn
			Get
				Return Me.Getter("ChangedOn")
			End Get
		End Property
		''' <summary>
		''' ConcurrencyId is read-only, so callers cannot alter the stored value through this
		''' property.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerVolunteerServiceHistory.ConcurrencyId
			Get
				Return Me.Getter("ConcurrencyId")
			End Get
		End Property
		''' <summary>
		''' Holds the end-date text separately from ServiceEndDate. It starts empty and, being
		''' Friend, can be assigned only by code in the same assembly, while the property below only
		''' returns it.
		''' </summary>
		Friend _ServiceEndDateString As String = String.Empty
		Public Overridable ReadOnly Property ServiceEndDateString() As String Implements ICustomerVolunteerServiceHistory.ServiceEndDateString
			Get
				Return _ServiceEndDateString
			End Get
		End Property
		''' <summary>
		''' Builds the property descriptors for binding, ordered so that the record's columns appear
		''' in a fixed sequence.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim attrs() As Attribute
			Dim props As PropertyDescriptorCollection
			' An upper bound of 18 gives 19 slots, one for each name assigned below. Adding a
			' column to the order means raising the bound as well.
			Dim strProps(18) As String
			attrs = New Attribute(0) {}
			strProps(0) = "CustomerVolunteerServiceHistoryId"
			strProps(1) = "OrganizationId"
			strProps(2) = "OrganizationUnitId"
			strProps(3) = "MasterCustomerId"
			strProps(4) = "SubCustomerId"
			strProps(5) = "VolunteerTypeCode"
			strProps(6) = "VolunteerClassCode"
			strProps(7) = "ServiceStartDate"
			strProps(8) = "ServiceEndDate"
			strProps(9) = "SecurityLevelCode"
			strProps(10) = "VolunteerLevelCode"
			strProps(11) = "TerminationReasonCode"
			strProps(12) = "VolunteerServiceSourceCode"
			strProps(13) = "Comments"
			strProps(14) = "AddedBy"
			strProps(15) = "AddedOn"
			strProps(16) = "ChangedBy"
			strProps(17) = "ChangedOn"
			strProps(18) = "ConcurrencyId"
			' This single attribute is the filter handed to the type cache, restricting the lookup
			' to properties marked Bindable(True).
			attrs(0) = New BindableAttribute(True)
			' Descriptors come from the API type registered for the interface rather than from
			' GetType of this class, so a different registered type would supply its own
			' properties.
			props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICustomerVolunteerServiceHistory)), attrs)
			' Sort puts the named properties first, in this array order, followed by the rest in
			' the collection's default order. The String-suffixed properties and
			' ServiceEndDateString are not named, so any of them that are returned fall after
			' ConcurrencyId.
			Return props.Sort(strProps)
		End Function
	End Class
End Namespace
