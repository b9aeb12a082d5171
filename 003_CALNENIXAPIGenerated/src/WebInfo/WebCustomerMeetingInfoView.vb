' Exposes one row of web customer meeting data as a bindable business object whose properties read
' named fields through the inherited Getter, and in two cases write them through Setter. Each
' constructor hands its arguments straight to the BusinessObject base: none, a container
' collection with or without a DataRow, a schema, or serialization data. The shared
' PropertyDescriptors method collects the Bindable properties of the API type mapped to
' IWebCustomerMeetingInfoView and returns them in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports System.Runtime.Serialization

Namespace WebInfo

''' <summary>
''' Serializable, together with the SerializationInfo constructor further down, lets instances
''' round-trip through runtime serialization.
''' </summary>
<Serializable(),System.ComponentModel.Description("Web Customer Meeting Info View")> _
Public Class WebCustomerMeetingInfoView
	Inherits BusinessObject
	Implements IWebCustomerMeetingInfoView

	#Region " Constructors "
	
	Public Sub New()
		MyBase.new
	End Sub
	
	''' <summary>
	''' Passes Nothing as the row, so the object joins the collection without being backed by a
	''' DataRow.
	''' </summary>
	Public Sub New(ByVal Container as IBusinessObjectCollection)
	  MyBase.New(Container, Nothing)
	End Sub
	
	Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as System.Data.DataRow)
	  MyBase.New(Container, Row)
	End Sub
	
	Public Sub New(ByVal Schema as ISchema)
	  MyBase.New(Schema)
	End Sub

	''' <summary>
	''' The runtime calls this constructor during deserialization, and the base class rebuilds the
	''' object's state from info.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	
	#End Region

	#Region " Properties "

	''' <summary>
	''' Names WebCustomerMeetingInfoViewList as the collection type that goes with this object.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() as Type
	  Get
	    Return GetType(WebCustomerMeetingInfoViewList)
	  End Get
	End Property

	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property OrganizationId() As String
		Get
			Return Getter( "OrganizationId")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property OrganizationUnitId() As String
		Get
			Return Getter( "OrganizationUnitId")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property OrderNumber() As String
		Get
			Return Getter( "OrderNumber")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property OrderLineNumber() As decimal
		Get
			Return Getter( "OrderLineNumber")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property OrderDate() As DateTime
		Get
			Return Getter( "OrderDate")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property ProductId() As long
		Get
			Return Getter( "ProductId")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property ParentProduct() As string
		Get
			Return Getter( "ParentProduct")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property ProductCode() As string
		Get
			Return Getter( "ProductCode")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property Meetingdesc() As string
		Get
			Return Getter( "Meetingdesc")
		End Get
	End Property
	''' <summary>
	''' Returns the field as an ICode. LineStatusCodeString below reads the same "LineStatusCode"
	''' field but passes True as a second Getter argument to get a string, and unlike its neighbours
	''' it is not Overridable.
	''' </summary>
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property LineStatusCode() As ICode
		Get
			Return Getter( "LineStatusCode")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public ReadOnly Property LineStatusCodeString() As string
		Get
			Return Getter( "LineStatusCode", true)
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property Meetingstartdate() As DateTime
		Get
			Return Getter( "Meetingstartdate")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property CycleEndDate() As DateTime
		Get
			Return Getter( "CycleEndDate")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property ShipMasterCustomerId() As string
		Get
			Return Getter( "ShipMasterCustomerId")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property ShipSubCustomerId() As integer
		Get
			Return Getter( "ShipSubCustomerId")
		End Get
	End Property
	''' <summary>
	''' CurrencyCode and SubProductExists are the only properties with setters. Every other property
	''' is read-only, so Setter only ever writes to these two fields.
	''' </summary>
	<System.ComponentModel.Bindable(true)> Public Overridable Property CurrencyCode() As string
		Get
			Return Getter( "CurrencyCode")
		End Get
		Set(Value As string)
            Setter("CurrencyCode", Value)
		End Set
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property MeetingLastRegistrationDate() As DateTime
		Get
			Return Getter( "MeetingLastRegistrationDate")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable ReadOnly Property IsWebEnabled() As boolean
		Get
			Return Getter( "IsWebEnabled")
		End Get
	End Property
	<System.ComponentModel.Bindable(true)> Public Overridable Property SubProductExists() As boolean
		Get
			Return Getter( "SubProductExists")
		End Get
		Set(Value As boolean)
            Setter("SubProductExists", Value)
		End Set
	End Property

	#End Region
  
	#Region " Shared Methods "

	''' <summary>
	''' Descriptors come from the type cache for the concrete type the application maps to the
	''' interface. Only properties marked BindableAttribute(True) are included, so a property
	''' without that attribute never appears.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
	  
		' Sort puts these 18 names first, in this order. Any other bindable descriptor, such as
		' LineStatusCodeString, follows in the collection's default order, which is usually
		' alphabetical.
		Dim Sorts() As String = {"OrganizationId", "OrganizationUnitId", "OrderNumber", "OrderLineNumber", "OrderDate", "ProductId", "ParentProduct", "ProductCode", "Meetingdesc", "LineStatusCode", "Meetingstartdate", "CycleEndDate", "ShipMasterCustomerId", "ShipSubCustomerId", "CurrencyCode", "MeetingLastRegistrationDate", "IsWebEnabled", "SubProductExists"}
        Dim Attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
        Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IWebCustomerMeetingInfoView)), attributes)
		Return props.Sort( Sorts )
	End Function
	
	#End Region
	
End Class

End Namespace
