' Holds one fund-raising event invite list record. Its stored fields are read and written by
' column name through the base class Getter and Setter. Its query-category lists, category value,
' query SQL and refresh flag are kept only in fields on the instance. The constructors all forward
' to BusinessObject, covering empty, collection-owned, row-backed, schema-based and deserialized
' creation. ContainerType names the collection type that holds these objects, and the shared
' PropertyDescriptors returns the bindable properties in a fixed display order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo

<Serializable, Description("Fund Raising Event Invite List")> _
Public Class FundRaisingEventInviteList
	Inherits BusinessObject
	Implements IFundRaisingEventInviteList

	''' <summary>
	''' These fields never pass through Getter or Setter, so they are not part of the row data. The
	''' code lists start as Nothing and the strings start empty.
	''' </summary>
	Friend _QueryCategoryName As ICodeList
	Friend _QueryCategoryField As ICodeList
	Friend _QueryCategoryCode As ICodeList
	Friend _QueryCategoryValue As String = String.Empty
	Friend _ListQuerySql As String = String.Empty
	''' <summary>
	''' Starts as False until a caller sets it through RefreshCategoryNameList.
	''' </summary>
	Friend _RefreshCategoryNameList As Boolean

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Builds an object that belongs to the collection but has no row yet; Nothing is passed in
		' place of the DataRow.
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

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Names the collection type that holds these objects.
			Return GetType(FundRaisingEventInviteLists)
		End Get
	End Property

	Public Overridable  Property AttendanceListName() As String Implements IFundRaisingEventInviteList.AttendanceListName
		Get
			Return CStr(Getter("AttendanceListName"))
		End Get
		Set(ByVal Value As String)
            Setter("AttendanceListName", Value)
		End Set
	End Property

	Public Overridable Property CreationMethodCode() As ICode Implements IFundRaisingEventInviteList.CreationMethodCode
		Get
			Return DirectCast(Getter("CreationMethodCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
            Setter("CreationMethodCode", Value)
		End Set
	End Property

	Public Property CreationMethodCodeString() As String Implements IFundRaisingEventInviteList.CreationMethodCodeString
		Get
			' Reads the same CreationMethodCode column as the ICode property, but passes True as a
			' second argument to Getter, and returns the result as a String.
			Return CStr(Getter("CreationMethodCode", True))
		End Get
		Set(value As String)
			' Looks up the string in the code list of the current CreationMethodCode and stores
			' the matching code object. The current value must already be non-Nothing, because
			' reading its List on Nothing throws before anything is assigned.
			Me.CreationMethodCode = Me.CreationMethodCode.List(value).ToCodeObject
		End Set
	End Property

	Public Overridable  Property ListOwner() As String Implements IFundRaisingEventInviteList.ListOwner
		Get
			Return CStr(Getter("ListOwner"))
		End Get
		Set(ByVal Value As String)
            Setter("ListOwner", Value)
		End Set
	End Property

	Public Overridable  Property ListQueryName() As String Implements IFundRaisingEventInviteList.ListQueryName
		Get
			Return CStr(Getter("ListQueryName"))
		End Get
		Set(ByVal Value As String)
            Setter("ListQueryName", Value)
		End Set
	End Property

	Public Overridable  Property QueryCustomerField() As String Implements IFundRaisingEventInviteList.QueryCustomerField
		Get
			Return CStr(Getter("QueryCustomerField"))
		End Get
		Set(ByVal Value As String)
            Setter("QueryCustomerField", Value)
		End Set
	End Property

	Public Overridable  Property Comments() As String Implements IFundRaisingEventInviteList.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(ByVal Value As String)
            Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' The audit fields AddedOn, AddedBy, ChangedOn and ChangedBy have no setter, so callers can
	''' only read them.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventInviteList.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventInviteList.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventInviteList.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventInviteList.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	''' <summary>
	''' ConcurrencyId is read-only, and CLng converts whatever Getter returns for that column.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventInviteList.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' This property and the five below it only read and write the private fields, so their values
	''' do not reach the stored row.
	''' </summary>
	Public Overridable  Property QueryCategoryName() As ICodeList Implements IFundRaisingEventInviteList.QueryCategoryName
		Get
			Return _QueryCategoryName
		End Get
		Set(ByVal Value As ICodeList)
			_QueryCategoryName = Value
		End Set
	End Property

	Public Overridable  Property QueryCategoryField() As ICodeList Implements IFundRaisingEventInviteList.QueryCategoryField
		Get
			Return _QueryCategoryField
		End Get
		Set(ByVal Value As ICodeList)
			_QueryCategoryField = Value
		End Set
	End Property

	Public Overridable  Property QueryCategoryCode() As ICodeList Implements IFundRaisingEventInviteList.QueryCategoryCode
		Get
			Return _QueryCategoryCode
		End Get
		Set(ByVal Value As ICodeList)
			_QueryCategoryCode = Value
		End Set
	End Property

	Public Overridable  Property QueryCategoryValue() As String Implements IFundRaisingEventInviteList.QueryCategoryValue
		Get
			Return _QueryCategoryValue
		End Get
		Set(ByVal Value As String)
			_QueryCategoryValue = Value
		End Set
	End Property

	Public Overridable  Property ListQuerySql() As String Implements IFundRaisingEventInviteList.ListQuerySql
		Get
			Return _ListQuerySql
		End Get
		Set(ByVal Value As String)
			_ListQuerySql = Value
		End Set
	End Property

	Public Overridable  Property RefreshCategoryNameList() As Boolean Implements IFundRaisingEventInviteList.RefreshCategoryNameList
		Get
			Return _RefreshCategoryNameList
		End Get
		Set(ByVal Value As Boolean)
			_RefreshCategoryNameList = Value
		End Set
	End Property

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	  Dim o() As System.Attribute
	  Dim col As PropertyDescriptorCollection
		  ' In VB the array bound is the upper index, so sort(10) holds eleven names at indices 0
		  ' to 10, one for each stored property.
		  Dim sort(10) As String
		  sort(0) = "AttendanceListName"
		  sort(1) = "CreationMethodCode"
		  sort(2) = "ListOwner"
		  sort(3) = "ListQueryName"
		  sort(4) = "QueryCustomerField"
		  sort(5) = "Comments"
		  sort(6) = "AddedOn"
		  sort(7) = "AddedBy"
		  sort(8) = "ChangedOn"
		  sort(9) = "ChangedBy"
		  sort(10) = "ConcurrencyId"
		  ' A one-element attribute array, so only properties marked Bindable(True) are requested.
		  ReDim o(0)
		  o(0) = New BindableAttribute(True)
		  ' Resolves the concrete API type from the interface, then reads its filtered properties
		  ' through the shared type cache.
		  col = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventInviteList)), o)
		  ' The eleven names come first, in array order. Any other bindable properties, such as
		  ' the Query ones, follow in alphabetical order.
		  Return col.Sort(sort)
	End Function

End Class
End Namespace
