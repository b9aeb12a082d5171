' CustomerComment is a business object for one customer comment. Most of its properties read and
' write named columns through the base class's Getter and Setter. UserName, UserNameWithId and
' AddedByUserList are held in plain fields of this class instead. Each code-typed property has a
' String companion that reads the code's text with Getter(name, True) and writes by looking the
' text up in the current code's list. The shared PropertyDescriptors function returns bindable
' property descriptors in a fixed column order.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.PersonaSecurityInfo

Namespace CustomerInfo

<Description("Customer Comment"), Serializable()> _
Public Class CustomerComment
	Inherits BusinessObject
	Implements ICustomerComment

#Region " Private Data "
	''' <summary>
	''' These start as empty strings rather than Nothing, so reading UserName or UserNameWithId
	''' before any assignment yields "".
	''' </summary>
	Friend _UserName As String=String.Empty
	Friend _UserNameWithId As String=String.Empty
	''' <summary>
	''' Stays Nothing until something assigns AddedByUserList.
	''' </summary>
	Friend _AddedByUserList As ICodeList
#End Region

#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so this form is tied to a container without any existing data
		' row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' This is the deserialization constructor for the Serializable type, and it hands the stream
	''' to the base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region


#Region "Property Access"
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Names CustomerComments as the collection type that holds these objects.
			Return GetType(CustomerComments)
		End Get
	End Property

	Public Overridable Property CustomerCommentId() As Long Implements ICustomerComment.CustomerCommentId
		Get
			' CLng converts the boxed column value, and a Nothing result converts to 0.
			Return CLng(Getter("CustomerCommentId"))
		End Get
		Set(Value As Long)
			Setter("CustomerCommentId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId() As String Implements ICustomerComment.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements ICustomerComment.OrganizationUnitId
		Get
			Return CStr(Getter("OrganizationUnitId"))
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId() As String Implements ICustomerComment.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
		Set(Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId() As Integer Implements ICustomerComment.SubCustomerId
		Get
			Return CInt(Getter("SubCustomerId"))
		End Get
		Set(Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property CommentTypeCode() As ICode Implements ICustomerComment.CommentTypeCode
		Get
			Return DirectCast(Getter("CommentTypeCode"), ICode)
		End Get
		Set(Value As ICode)
			Setter("CommentTypeCode", Value)
		End Set
	End Property

	Public Property CommentTypeCodeString() As String Implements ICustomerComment.CommentTypeCodeString
		Get
			' The True argument asks Getter for the code's string form rather than the ICode
			' object.
			Return CStr(Getter("CommentTypeCode", True))
		End Get
		Set(Value As String)
			' Looks Value up in the list owned by the current CommentTypeCode, so that property
			' must already hold a code object. The result is assigned through the overridable
			' property, so overrides of CommentTypeCode apply.
			CommentTypeCode = CommentTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property Comments() As String Implements ICustomerComment.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter and are only read back from
	''' the stored values.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As DateTime Implements ICustomerComment.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerComment.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements ICustomerComment.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerComment.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	Public Overridable Property UserName() As String Implements ICustomerComment.UserName
		Get
			Return _UserName
		End Get
		Set(Value As String)
			_UserName = Value
		End Set
	End Property

	Public Overridable Property UserNameWithId() As String Implements ICustomerComment.UserNameWithId
		Get
			Return _UserNameWithId
		End Get
		Set(Value As String)
			_UserNameWithId = Value
		End Set
	End Property

	Public Overridable Property AddedByUserId() As ICode Implements ICustomerComment.AddedByUserId
		Get
			Return DirectCast(Getter("AddedByUserId"), ICode)
		End Get
		Set(Value As ICode)
			Setter("AddedByUserId", Value)
		End Set
	End Property

	Public Property AddedByUserIdString() As String Implements ICustomerComment.AddedByUserIdString
		Get
			Return CStr(Getter("AddedByUserId", True))
		End Get
		Set(Value As String)
			' Works like CommentTypeCodeString, resolving Value through the list of the current
			' AddedByUserId code, which therefore must not be Nothing.
			AddedByUserId = AddedByUserId.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property AddedByUserList() As ICodeList Implements ICustomerComment.AddedByUserList
		Get
			Return _AddedByUserList
		End Get
		Set(Value As ICodeList)
			_AddedByUserList = Value
		End Set
	End Property

	Public Overridable ReadOnly Property AddedByUserInfo() As IPersonaSecurityUser Implements ICustomerComment.AddedByUserInfo
		Get
			' Read-only, so the user object can only come from whatever Getter holds under
			' "AddedByUserInfo".
			Return DirectCast(Getter("AddedByUserInfo"), IPersonaSecurityUser)
		End Get
	End Property

#End Region

#Region "PropertyDescriptors"
	''' <summary>
	''' Shadows hides the base class's shared PropertyDescriptors, so calls made through this class
	''' return this ordering.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim filter(0) As Attribute
			' Twelve names, indexes 0 to 11.
			Dim sortOrder(11) As String
			Dim props As PropertyDescriptorCollection

	sortOrder(0) = "CustomerCommentId"
	sortOrder(1) = "OrganizationId"
	sortOrder(2) = "OrganizationUnitId"
	sortOrder(3) = "MasterCustomerId"
	sortOrder(4) = "SubCustomerId"
	sortOrder(5) = "CommentTypeCode"
	sortOrder(6) = "Comments"
	sortOrder(7) = "AddedOn"
	sortOrder(8) = "ChangedBy"
	sortOrder(9) = "ChangedOn"
	sortOrder(10) = "ConcurrencyId"
	' Properties not named here, such as UserName or CommentTypeCodeString, follow the named ones
	' in the alphabetical order that PropertyDescriptorCollection.Sort gives unnamed entries.
	sortOrder(11) = "AddedByUserId"
			' Passed as the attribute filter so only properties marked bindable are returned.
			filter(0) = New BindableAttribute( True)

			' Descriptors come from the type App maps to ICustomerComment, which need not be this
			' class.
			props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerComment)), filter)
			Return props.Sort(sortOrder)
	End Function
#End Region

End Class
End Namespace
