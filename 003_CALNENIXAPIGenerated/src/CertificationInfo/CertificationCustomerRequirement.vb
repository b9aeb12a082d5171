' Represents one certification customer requirement record as a business object, exposing each
' field under the ICertificationCustomerRequirement contract. Most properties read and write
' through the base class's Getter and Setter, keyed by the field name. Lookup fields come in
' pairs: the String property resolves text into the ICode property, which then stores it. Audit
' and concurrency fields are read-only here. A shared PropertyDescriptors method returns the
' bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.Core

Namespace CertificationInfo
''' <summary>
''' The Serializable attribute works with the serialization constructor below, which lets the
''' runtime rebuild the object from SerializationInfo.
''' </summary>
<Serializable()>
<Description("Certification Customer Requirement")>
Public Class CertificationCustomerRequirement : Inherits BusinessObject : Implements ICertificationCustomerRequirement

	' Exclusive Constructors
	Public Sub New()
 	' With no arguments, the base class is constructed with no container, row or schema.
 	MyBase.New
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Links the new object to the collection that contains it.
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		' Supplies both the container and a DataRow to the base class, so the object starts from
		' that row rather than empty.
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		' Builds the object from an ISchema instead of a container or row.
		MyBase.New(Schema)
	End Sub

	' Serialization Constructor
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Hands all stored state to the base class; this class adds no serialized fields of its
		' own.
		MyBase.New(info, context)
	End Sub
	
	' Collection Property
	Public Overrides Readonly Property ContainerType As Type
		Get
			' Tells the base framework that these objects belong in a
			' CertificationCustomerRequirements collection.
			Return GetType(CertificationCustomerRequirements)
		End Get
	End Property


	' [OrganizationId] Property
	Public Overridable Property OrganizationId() As String Implements ICertificationCustomerRequirement.OrganizationId
		Get
			Return Getter("OrganizationId")
		End Get
		Set
			Setter("OrganizationId", Value)
		End Set
	End Property

	' [OrganizationUnitId] Property
	Public Overridable Property OrganizationUnitId() As String Implements ICertificationCustomerRequirement.OrganizationUnitId
		Get
			Return Getter("OrganizationUnitId")
		End Get
		Set
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	' [CertificationCodeString] LookupCodeString Property
	Public Property CertificationCodeString() As String
		Get
			' Reads the CertificationCode field through Getter with the extra True argument, the
			' form every String lookup property here uses.
			Return Getter("CertificationCode", True)
		End Get
		Set
			' Setting the text looks it up in the List of the current CertificationCode and
			' converts the match with ToCodeObject. The result is assigned to CertificationCode,
			' so the value is stored only through that property's Setter.
			CertificationCode = CertificationCode.List(Value).ToCodeObject
		End Set
	End Property

	' [CertificationCode] LookupCode Property
	Public Overridable Property CertificationCode() As ICode Implements ICertificationCustomerRequirement.CertificationCode
		Get
			Return Getter("CertificationCode")
		End Get
		Set
			Setter("CertificationCode", Value)
		End Set
	End Property
	' [RequirementIdString] LookupCodeString Property
	Public Property RequirementIdString() As String
		Get
			Return Getter("RequirementId", True)
		End Get
		Set
			' Uses the same text-to-code lookup as CertificationCodeString, with the list taken
			' from the current RequirementId.
			RequirementId = RequirementId.List(Value).ToCodeObject
		End Set
	End Property

	' [RequirementId] LookupCode Property
	Public Overridable Property RequirementId() As ICode Implements ICertificationCustomerRequirement.RequirementId
		Get
			Return Getter("RequirementId")
		End Get
		Set
			Setter("RequirementId", Value)
		End Set
	End Property

	' [MasterCustomerId] Property
	Public Overridable Property MasterCustomerId() As String Implements ICertificationCustomerRequirement.MasterCustomerId
		Get
			Return Getter("MasterCustomerId")
		End Get
		Set
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	' [SubCustomerId] Property
	Public Overridable Property SubCustomerId() As Integer Implements ICertificationCustomerRequirement.SubCustomerId
		Get
			' Getter is keyed by name only, so the value it returns is converted to Integer on
			' return.
			Return Getter("SubCustomerId")
		End Get
		Set
			Setter("SubCustomerId", Value)
		End Set
	End Property

	' [RegistrationDate] Property
	Public Overridable Property RegistrationDate() As Date Implements ICertificationCustomerRequirement.RegistrationDate
		Get
			Return Getter("RegistrationDate")
		End Get
		Set
			Setter("RegistrationDate", Value)
		End Set
	End Property

	' [RequirementSatisfiedDate] Property
	Public Overridable Property RequirementSatisfiedDate() As Date Implements ICertificationCustomerRequirement.RequirementSatisfiedDate
		Get
			Return Getter("RequirementSatisfiedDate")
		End Get
		Set
			Setter("RequirementSatisfiedDate", Value)
		End Set
	End Property

	' [RequirementStatusCodeString] LookupCodeString Property
	Public Property RequirementStatusCodeString() As String
		Get
			Return Getter("RequirementStatusCode", True)
		End Get
		Set
			' Resolves status text through the current RequirementStatusCode's List before storing
			' it through the RequirementStatusCode setter.
			RequirementStatusCode = RequirementStatusCode.List(Value).ToCodeObject
		End Set
	End Property

	' [RequirementStatusCode] LookupCode Property
	Public Overridable Property RequirementStatusCode() As ICode Implements ICertificationCustomerRequirement.RequirementStatusCode
		Get
			Return Getter("RequirementStatusCode")
		End Get
		Set
			Setter("RequirementStatusCode", Value)
		End Set
	End Property

	' [AddedBy] Property
	Public Overridable ReadOnly Property AddedBy() As String Implements ICertificationCustomerRequirement.AddedBy
		Get
			' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so
			' callers of this class can only read them.
			Return Getter("AddedBy")
		End Get
	End Property

	' [AddedOn] Property
	Public Overridable ReadOnly Property AddedOn() As Date Implements ICertificationCustomerRequirement.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property

	' [ChangedBy] Property
	Public Overridable ReadOnly Property ChangedBy() As String Implements ICertificationCustomerRequirement.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property

	' [ChangedOn] Property
	Public Overridable ReadOnly Property ChangedOn() As Date Implements ICertificationCustomerRequirement.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property

	' [ConcurrencyId] Property
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICertificationCustomerRequirement.ConcurrencyId
		Get
			' ConcurrencyId is read-only here, so callers cannot change it through this class.
			Return Getter("ConcurrencyId")
		End Get
	End Property

	' [Details] Object Property
	Public Overridable ReadOnly Property Details() As ICertificationCustomerRequirementDetails Implements ICertificationCustomerRequirement.Details
		Get
			' This child details object is read through Getter like a plain field, and the
			' property exposes no setter.
			Return Getter("Details")
		End Get
		
	End Property

	' [SortOrder] Property
	Public Overridable Property SortOrder() As Integer Implements ICertificationCustomerRequirement.SortOrder
		Get
			Return Getter("SortOrder")
		End Get
		Set
			Setter("SortOrder", Value)
		End Set
	End Property

	' [NthWithinOption] Property
	Public Overridable Property NthWithinOption() As Long Implements ICertificationCustomerRequirement.NthWithinOption
		Get
			Return Getter("NthWithinOption")
		End Get
		Set
			Setter("NthWithinOption", Value)
		End Set
	End Property

	' ApiOnly RequirementDescription Property Declaration
	Friend _RequirementDescription As String = String.Empty
	''' <summary>
	''' Unlike the other properties, this one returns a Friend field that starts as an empty string
	''' and does not call Getter. Code in the same assembly must assign _RequirementDescription for
	''' it to hold anything else.
	''' </summary>
	Public Overridable ReadOnly Property RequirementDescription As String Implements ICertificationCustomerRequirement.RequirementDescription
		Get
			Return _RequirementDescription
		End Get
	End Property

	' ApiOnly CertificationRequirementInfo Object Property
	Public Overridable ReadOnly Property CertificationRequirementInfo() As ICertificationRequirement Implements ICertificationCustomerRequirement.CertificationRequirementInfo
		Get
			' Returns the related requirement object through Getter; there is no setter.
			Return Getter("CertificationRequirementInfo")
		End Get
		
	End Property

	' [ApplicationDate] Property
	Public Overridable Property ApplicationDate() As Date Implements ICertificationCustomerRequirement.ApplicationDate
		Get
			Return Getter("ApplicationDate")
		End Get
		Set
			Setter("ApplicationDate", Value)
		End Set
	End Property


    ' Collection Initializor
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Only properties marked Bindable(True) are collected.
        Dim FilteredAttributes() As Attribute = New Attribute() {New BindableAttribute(True)}
        ' Fetches the properties of the API type registered for the interface, not necessarily
        ' this class.
        Dim __Properties = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICertificationCustomerRequirement)), FilteredAttributes)

        ' Gives the display order by name. Details, RequirementDescription and
        ' CertificationRequirementInfo are not named, so this array does not place them.
        Dim SortedProperties() As String = New String() {
            "OrganizationId",
            "OrganizationUnitId",
            "CertificationCode",
            "RequirementId",
            "MasterCustomerId",
            "SubCustomerId",
            "RegistrationDate",
            "RequirementSatisfiedDate",
            "RequirementStatusCode",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "SortOrder",
            "NthWithinOption",
            "ApplicationDate"}

        ' Returns the filtered descriptors reordered to follow SortedProperties.
        Return __Properties.Sort(SortedProperties)
    End Function

End Class
End Namespace
