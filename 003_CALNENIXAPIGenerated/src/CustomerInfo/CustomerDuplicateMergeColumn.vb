' Holds one duplicate-merge column record: a table name plus a master and a sub customer column,
' which are code values, and a merge-fail action code, together with read-only audit and
' concurrency fields. Each property reads and writes through the base Getter and Setter, keyed by
' the same property names that the collection's schema declares. The *String properties give a
' text form of each code property. The shared PropertyDescriptors returns the bindable properties
' in a fixed display order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace CustomerInfo

<Serializable> _
<Description("Customer Duplicate Merge Column")>
Public Class CustomerDuplicateMergeColumn
	Inherits BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Passing a typed Nothing selects the base constructor that takes a container and a row,
		' so the object starts with no backing row.
		MyBase.New(Container, CType(Nothing, System.Data.DataRow))
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	#Region "Class Implementation"
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Points the base class at the collection type that holds these records.
			Return GetType(CustomerDuplicateMergeColumns)
		End Get
	End Property
	#End Region

	#Region "Value Properties"
	''' <summary>
	''' The key "TableName" must match a property name registered in the collection's
	''' InitializeSchema, or Getter and Setter have no schema entry to resolve.
	''' </summary>
	Public Overridable Property TableName() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.TableName
		Get
			Return CStr(Getter("TableName"))
		End Get
		Set(ByVal Value As String)
			Setter("TableName", Value)
		End Set
	End Property
	Public Overridable Property MergeFailActionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.MergeFailActionCode
		Get
			Return CType(Getter("MergeFailActionCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("MergeFailActionCode", Value)
		End Set
	End Property
	Public Property MergeFailActionCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.MergeFailActionCodeString
		Get
			' The base Getter is called with a second argument of True, so this reads the same
			' MergeFailActionCode field as the typed property but through a different path.
			Return CStr(Getter("MergeFailActionCode", True))
		End Get
		Set(ByVal Value As String)
			' The text is matched against the List of the code object currently held, and the
			' match is converted back to a code object. The existing value therefore supplies the
			' list to search.
			Me.MergeFailActionCode = Me.MergeFailActionCode.List(Value).ToCodeObject()
		End Set
	End Property
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property
	''' <summary>
	''' Read-only, like the audit fields above; the schema gives it a default of 0 and a range of 0
	''' to 999999999999.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property
	Public Overridable Property MasterCustomerColumn() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.MasterCustomerColumn
		Get
			Return CType(Getter("MasterCustomerColumn"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("MasterCustomerColumn", Value)
		End Set
	End Property
	Public Property MasterCustomerColumnString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.MasterCustomerColumnString
		Get
			Return CStr(Getter("MasterCustomerColumn", True))
		End Get
		Set(ByVal Value As String)
			' As with the merge-fail action, the new value is looked up in the list that belongs
			' to the current MasterCustomerColumn code.
			Me.MasterCustomerColumn = Me.MasterCustomerColumn.List(Value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property SubCustomerColumn() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.SubCustomerColumn
		Get
			Return CType(Getter("SubCustomerColumn"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("SubCustomerColumn", Value)
		End Set
	End Property
	Public Property SubCustomerColumnString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn.SubCustomerColumnString
		Get
			Return CStr(Getter("SubCustomerColumn", True))
		End Get
		Set(ByVal Value As String)
			Me.SubCustomerColumn = Me.SubCustomerColumn.List(Value).ToCodeObject()
		End Set
	End Property
	#End Region

	#Region "Type Definitions"
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Dim p(8) creates nine slots, indices 0 to 8, one for each name assigned below.
		Dim p(8) As String
		Dim a(0) As Attribute
		p(0) = "TableName"
		p(1) = "MergeFailActionCode"
		p(2) = "AddedBy"
		p(3) = "AddedOn"
		p(4) = "ChangedBy"
		p(5) = "ChangedOn"
		p(6) = "ConcurrencyId"
		p(7) = "MasterCustomerColumn"
		p(8) = "SubCustomerColumn"
		' Only properties marked Bindable(True) are kept when descriptors are fetched from the API
		' type mapped to the interface.
		a(0) = New BindableAttribute(True)
		Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)), a)
		' PropertyDescriptorCollection.Sort with a name array puts the listed properties first, in
		' this order, so TableName comes first and SubCustomerColumn comes ninth.
		Return pdc.Sort(p)
	End Function
	#End Region
End Class

End Namespace
