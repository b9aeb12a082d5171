' Exposes one market usage row as read-only typed properties for data binding. Each property asks
' Getter for the column whose schema name matches the property name, and ContainerType ties the
' object to its list type. The shared PropertyDescriptors method gives binding clients the
' bindable properties in a fixed order, starting with the list-source code and ending with the two
' organization IDs.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.type.extension

Namespace MarketingInfo
	''' <summary>
	''' Read-only view of one market usage row. Every property reads a named column through Getter
	''' (value or code text), so each name string must match the schema property name exactly.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Marketing Market Usage View")> _
	Public Class MarketingMarketUsageView
        Inherits BusinessObject
		Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView
		''' <summary>
		''' The constructors only forward to BusinessObject; the overload that takes just a
		''' container passes Nothing as the row.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' This is the deserialization constructor that pairs with the Serializable attribute; it
		''' forwards info and context unchanged to the base class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Names the collection type that holds these rows, which fixes the pairing with
		''' MarketingMarketUsageViewList here.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(MarketingMarketUsageViewList)
			End Get
		End Property

		Public Overridable ReadOnly Property ListSourceCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.ListSourceCode
			Get
				Return Getter("ListSourceCode")
			End Get
		End Property
		''' <summary>
		''' Reads the same column as ListSourceCode. The True argument makes Getter return the
		''' code as a string rather than the ICode object. This property is not in the
		''' PropertyDescriptors order list.
		''' </summary>
		Public ReadOnly Property ListSourceCodeString() As System.String
			Get
				Return Getter("ListSourceCode", True)
			End Get
		End Property
		Public Overridable ReadOnly Property ProcessDate() As System.DateTime Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.ProcessDate
			Get
				Return Getter("ProcessDate")
			End Get
		End Property
		Public Overridable ReadOnly Property EmailProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.EmailProcessed
			Get
				Return Getter("EmailProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property FaxProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.FaxProcessed
			Get
				Return Getter("FaxProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property PhoneProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.PhoneProcessed
			Get
				Return Getter("PhoneProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property MergeProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.MergeProcessed
			Get
				Return Getter("MergeProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property LabelProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.LabelProcessed
			Get
				Return Getter("LabelProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property RecordsProcessed() As System.Int64 Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.RecordsProcessed
			Get
				Return Getter("RecordsProcessed")
			End Get
		End Property
		Public Overridable ReadOnly Property ListCost() As System.Decimal Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.ListCost
			Get
				Return Getter("ListCost")
			End Get
		End Property
		''' <summary>
		''' MarketCode, ListCode and ListCategory come back as plain strings, while ListSourceCode
		''' comes back as an ICode.
		''' </summary>
		Public Overridable ReadOnly Property MarketCode() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.MarketCode
			Get
				Return Getter("MarketCode")
			End Get
		End Property
		Public Overridable ReadOnly Property ListCode() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.ListCode
			Get
				Return Getter("ListCode")
			End Get
		End Property
		Public Overridable ReadOnly Property ListCategory() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.ListCategory
			Get
				Return Getter("ListCategory")
			End Get
		End Property
		Public Overridable ReadOnly Property OrganizationId() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
		End Property
		Public Overridable ReadOnly Property OrganizationUnitID() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageView.OrganizationUnitID
			Get
				Return Getter("OrganizationUnitID")
			End Get
		End Property

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' VB array bounds are upper indexes. Attributes(0) holds one attribute, and
			' propertyNames(13) holds fourteen names, matching the fourteen interface properties
			' this class implements.
			Dim Attributes(0) As System.Attribute
			Dim propertyNames(13) As String
			propertyNames(0) = "ListSourceCode"
			propertyNames(1) = "ProcessDate"
			propertyNames(2) = "EmailProcessed"
			propertyNames(3) = "FaxProcessed"
			propertyNames(4) = "PhoneProcessed"
			propertyNames(5) = "MergeProcessed"
			propertyNames(6) = "LabelProcessed"
			propertyNames(7) = "RecordsProcessed"
			propertyNames(8) = "ListCost"
			propertyNames(9) = "MarketCode"
			propertyNames(10) = "ListCode"
			propertyNames(11) = "ListCategory"
			propertyNames(12) = "OrganizationId"
			propertyNames(13) = "OrganizationUnitID"
			' This single attribute goes to App.TypeCache.GetProperties along with the type, as
			' the attribute filter.
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' The type comes from App.GetAPITypeForInterface on the interface, not from
			' GetType(Me), so whatever class is resolved for the interface supplies the
			' descriptors.
			Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)), Attributes)
			' Sort puts the named properties first, in the array's order, and any others after
			' them. For example, ListSourceCodeString, if returned, lands after
			' OrganizationUnitID.
			Return props.Sort(propertyNames)
		End Function
	End Class
End Namespace
