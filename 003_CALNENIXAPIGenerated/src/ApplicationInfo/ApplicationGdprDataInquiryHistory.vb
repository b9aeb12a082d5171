' Represents one inquiry history record whose values live in the base BusinessObject and are read
' and written by property name through Getter and Setter. Those names match the property names
' defined in ApplicationGdprDataInquiryHistories.InitializeSchema, the class that ContainerType
' returns, so a renamed property must change in both places. The id, customer and inquiry date
' fields are writable, while the audit fields and ConcurrencyId expose only getters here.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace ApplicationInfo
<Global.System.Serializable()>
<Description("Application Gdpr Data Inquiry History")>
Public Class ApplicationGdprDataInquiryHistory
	Inherits BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object starts without a backing DataRow.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub


#End Region


#Region "Overrides"

	''' <summary>
	''' Some objects might need to override the default assumptions (particularly those related to
	''' relationships and foreign objects) that CoreLibrary makes using reflection.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			' Points to the collection class whose InitializeSchema defines the fields read and
			' written here.
			Return GetType(ApplicationGdprDataInquiryHistories)
		End Get
	End Property


#End Region


#Region "Properties"

	Public Overridable Property ApplicationGdprDataInquiryHistoryId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.ApplicationGdprDataInquiryHistoryId
		Get
			' The key string given to Getter and Setter must equal the schema property Name
			' exactly.
			Return CStr(Getter("ApplicationGdprDataInquiryHistoryId"))
		End Get
		Set
			Setter("ApplicationGdprDataInquiryHistoryId", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
		Set
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.SubCustomerId
		Get
			Return CStr(Getter("SubCustomerId"))
		End Get
		Set
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property DateRequested As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.DateRequested
		Get
			Return CDate(Getter("DateRequested"))
		End Get
		Set
			Setter("DateRequested", Value)
		End Set
	End Property

	Public Overridable Property DateFulfilled As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.DateFulfilled
		Get
			Return CDate(Getter("DateFulfilled"))
		End Get
		Set
			Setter("DateFulfilled", Value)
		End Set
	End Property

	''' <summary>
	''' No setter is exposed for the audit fields, so callers of this class can only read them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	''' <summary>
	''' Read-only as well; its schema default is the string 0.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory.ConcurrencyId
		Get
			Return CStr(Getter("ConcurrencyId"))
		End Get
	End Property


#End Region


#Region "Shared Property Information"

	''' <summary>
	''' Returns the property information for this object in the form of a collection of PropertyDescriptors
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Fixed display order for the ten properties.
		Dim propertyList() As String = {"ApplicationGdprDataInquiryHistoryId", "MasterCustomerId", "SubCustomerId", "DateRequested", "DateFulfilled", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
		Dim attributes() As System.Attribute = {New ComponentModel.BindableAttribute(True)}
		' Only properties carrying BindableAttribute(True) on the mapped concrete type are
		' returned, taken from the shared TypeCache.
		Dim props As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)), attributes)
		' Sort places the listed names first in this order and any remaining descriptors after
		' them.
		Return props.Sort(propertyList)
	End Function


#End Region

End Class
End Namespace
