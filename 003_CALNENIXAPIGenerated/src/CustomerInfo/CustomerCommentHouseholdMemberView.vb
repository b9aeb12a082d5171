Option Explicit On
Option Strict On

Namespace CustomerInfo
    ''' <summary>
    ''' Read-only view of a comment on a household member. Every property only reads a value through
    ''' Getter, and there are no setters.
    ''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.Description("Customer Comment Household Member View")> _
    Public Class CustomerCommentHouseholdMemberView
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView
		
		
		' Methods
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Ties the object to its owning collection without a data row. Nothing is passed as the
		''' row to the base constructor.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub
		
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		
		''' <summary>
		''' Deserialization constructor. Serialization rebuilds the object through this signature,
		''' so it must stay.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		' Properties
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' The list type that holds these views. It must name the matching list class.
				Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerCommentHouseholdMemberViewList)
			End Get
		End Property
		
		''' <summary>
		''' Customer Household Member Id
		''' </summary>
		''' <value>Long-Integer</value>
		''' <returns>Long-Integer</returns>
		''' <remarks>This is the Customer Household Member Id associated with the Customer Comment</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long
			Get
				Return CType(Getter("CustomerHouseholdMemberId"),Long)
			End Get
		End Property
		
		''' <summary>
		''' Customer Household ID
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This is the Customer Household Id that the Household Member is associated with</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerHouseholdId() As String
			Get
				Return CType(Getter("CustomerHouseholdId"),String)
			End Get
		End Property
		
		''' <summary>
		''' Last First Name
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property LastFirstName() As String
			Get
				Return CType(Getter("LastFirstName"),String)
			End Get
		End Property
		
		''' <summary>
		''' Organization Id
		''' </summary>
		''' <value>String-Ordinal</value>
		''' <returns>String</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property OrganizationId() As String
			Get
				Return CType(Getter("OrganizationId"),String)
			End Get
		End Property
		
		''' <summary>
		''' Organization Unit Id
		''' </summary>
		''' <value>String-ordinal</value>
		''' <returns>String</returns>
		''' <remarks>Identifies the Organization Unit ID of the Customer.</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property OrganizationUnitId() As String
			Get
				Return CType(Getter("OrganizationUnitId"),String)
			End Get
		End Property
		
		''' <summary>
		''' Master Customer ID
		''' </summary>
		''' <value>String-Ordinal</value>
		''' <returns>String</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property MasterCustomerId() As String
			Get
				Return CType(Getter("MasterCustomerId"),String)
			End Get
		End Property
		
		''' <summary>
		''' Sub-Customer ID
		''' </summary>
		''' <value>Integer-Ordinal</value>
		''' <returns>Integer</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property SubCustomerId() As Integer
			Get
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
		End Property
		
		''' <summary>
		''' Comment Type Code
		''' </summary>
		''' <value>Code</value>
		''' <returns>Code</returns>
		''' <remarks>The type of comment. The Code property may be a string or an AppCode. Refer to the underlying class (AppCode) for descriptions of the properties of the Code object.</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property CommentTypeCode() As CALNENIX.API.Core.ICode
			Get
				' This returns the value as an ICode object. The interface member of the same name
				' is implemented by CommentTypeCodeString instead, so callers that go through the
				' interface get a string.
				Return CType(Getter("CommentTypeCode"),CALNENIX.API.Core.ICode)
			End Get
		End Property
		
		''' <summary>
		''' Comment Type Code
		''' </summary>
		''' <value>Code</value>
		''' <returns>Code</returns>
		''' <remarks>The type of comment. The Code property may be a string or an AppCode. Refer to the underlying class (AppCode) for descriptions of the properties of the Code object.</remarks>
		Public ReadOnly Property CommentTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView.CommentTypeCode
			Get
				' Reads the same CommentTypeCode field as the property above, with a second Getter
				' argument of True and the result cast to String.
				Return CType(Getter("CommentTypeCode", True),String)
			End Get
		End Property
		
		''' <summary>
		''' Comments
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>User's comments</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property Comments() As String
			Get
				Return CType(Getter("Comments"),String)
			End Get
		End Property
		
		''' <summary>
		''' User Name With Id
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property Usernamewithid() As String
			Get
				Return CType(Getter("Usernamewithid"),String)
			End Get
		End Property
		
		''' <summary>
		''' Added On
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		''' <remarks>Data refreshed as of this date.</remarks>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property AddedOn() As Date
			Get
				Return CType(Getter("AddedOn"),Date)
			End Get
		End Property
		
		''' <summary>
		''' Customer Comment Unique ID
		''' </summary>
		''' <value>Long</value>
		''' <returns>Long</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerCommentId() As Long
			Get
				Return CType(Getter("CustomerCommentId"),Long)
			End Get
		End Property
		
		''' <summary>
		''' The UserId of the person who made the comment. This is a code object
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		<System.ComponentModel.BrowsableAttribute(True)> _
		Public Overridable ReadOnly Property AddedByUserId() As String
			Get
				Return CType(Getter("AddedByUserId"),String)
			End Get
		End Property
		
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The upper bound is 12, so there are 13 slots, one for each name assigned below.
			' Adding a property to the order means raising this bound as well.
			Dim sortArray(12) As String
			Dim nonStandardPropertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection
			Dim bindableAttribute(0) As System.Attribute
			' Only properties marked Bindable(True) are returned.
			bindableAttribute(0) = New System.ComponentModel.BindableAttribute(true)
			sortArray(0) = "CustomerHouseholdMemberId"
			sortArray(1) = "CustomerHouseholdId"
			sortArray(2) = "LastFirstName"
			sortArray(3) = "OrganizationId"
			sortArray(4) = "OrganizationUnitId"
			sortArray(5) = "MasterCustomerId"
			sortArray(6) = "SubCustomerId"
			sortArray(7) = "CommentTypeCode"
			sortArray(8) = "Comments"
			sortArray(9) = "Usernamewithid"
			sortArray(10) = "AddedOn"
			sortArray(11) = "CustomerCommentId"
			sortArray(12) = "AddedByUserId"
			' Descriptors come from the API type mapped to the interface, which need not be this
			' class.
			nonStandardPropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView)), bindableAttribute)
			' Sort and return the nonStandardPropertyDescriptorCollection. Note we're not sorting the base collection.
			Return nonStandardPropertyDescriptorCollection.Sort(sortArray)
		End Function
		
	End Class
	
End Namespace
