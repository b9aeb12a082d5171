' Presents one web customer subscription record as a read-only, serializable business object whose
' properties each read a named column through the base class Getter and cast it to the declared
' type. The constructors only forward to BusinessObject, so binding to a row, container or schema
' happens there. ContainerType names the matching list class, and the shared PropertyDescriptors
' function supplies data-binding metadata in a fixed field order. Each column name appears twice,
' in its property and in that ordering array, so renaming or adding a field means changing both
' places.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core

Namespace WebInfo

''' <exclude/>
	<Serializable>
	<Description("Web Customer Subscription Info View")>
	Public Class WebCustomerSubscriptionInfoView
		Inherits BusinessObject
		Implements API.WebInfo.IWebCustomerSubscriptionInfoView

        Public Sub New()
            MyBase.New()
        End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Same as the two-argument constructor but with Nothing in place of the row.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the object's state from the
        ''' serialization data.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Tells the base class which collection type holds objects of this kind.
				Return GetType(WebCustomerSubscriptionInfoViewList)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property OrderNumber() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OrderNumber
			Get
				Return CType(Getter("OrderNumber"), String)
			End Get
		End Property

		''' <summary>
		''' For value-typed properties such as this one, a Nothing from Getter becomes the type's
		''' default through CType (0 here, False for flags, Date.MinValue for dates) instead of
		''' raising an error.
		''' </summary>
		Public Overridable Overloads ReadOnly Property OrderLineNumber() As Decimal Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OrderLineNumber
			Get
				Return CType(Getter("OrderLineNumber"), Decimal)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property OriginalOrderNumber() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OriginalOrderNumber
			Get
				Return CType(Getter("OriginalOrderNumber"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property OrganizationId() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property OrganizationUnitId() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ShipMasterCustomerId() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ShipMasterCustomerId
			Get
				Return CType(Getter("ShipMasterCustomerId"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ShipSubCustomerId() As Integer Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ShipSubCustomerId
			Get
				Return CType(Getter("ShipSubCustomerId"), Integer)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode Implements API.WebInfo.IWebCustomerSubscriptionInfoView.FulfillStatusCode
			Get
				Return CType(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
			End Get
		End Property

		Public ReadOnly Property FulfillStatusCodeString() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.FulfillStatusCodeString
			Get
				' Reads the same FulfillStatusCode column as the property above, but passes an
				' extra True to Getter and casts to String instead of ICode; this property has no
				' entry of its own in the descriptor order list below.
				Return CType(Getter("FulfillStatusCode", True), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property CycleBeginDate() As Date Implements API.WebInfo.IWebCustomerSubscriptionInfoView.CycleBeginDate
			Get
				Return CType(Getter("CycleBeginDate"), Date)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property CycleEndDate() As Date Implements API.WebInfo.IWebCustomerSubscriptionInfoView.CycleEndDate
			Get
				Return CType(Getter("CycleEndDate"), Date)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property Expirationdate() As Date Implements API.WebInfo.IWebCustomerSubscriptionInfoView.Expirationdate
			Get
				' The key keeps the lowercase d of the property name; the Getter key, the
				' interface member and the order list all use this exact spelling, so they must
				' change together.
				Return CType(Getter("Expirationdate"), Date)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property GraceDate() As Date Implements API.WebInfo.IWebCustomerSubscriptionInfoView.GraceDate
			Get
				Return CType(Getter("GraceDate"), Date)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ProductId() As Long Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ProductId
			Get
				Return CType(Getter("ProductId"), Long)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ProductCode() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ProductCode
			Get
				Return CType(Getter("ProductCode"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ParentProduct() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ParentProduct
			Get
				Return CType(Getter("ParentProduct"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property ShortName() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.ShortName
			Get
				Return CType(Getter("ShortName"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property Subsystem() As String Implements API.WebInfo.IWebCustomerSubscriptionInfoView.Subsystem
			Get
				Return CType(Getter("Subsystem"), String)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property DigitalEditionFlag() As Boolean Implements API.WebInfo.IWebCustomerSubscriptionInfoView.DigitalEditionFlag
			Get
				Return CType(Getter("DigitalEditionFlag"), Boolean)
			End Get
		End Property

		Public Overridable Overloads ReadOnly Property OptedOutDate() As Date Implements API.WebInfo.IWebCustomerSubscriptionInfoView.OptedOutDate
			Get
				Return CType(Getter("OptedOutDate"), Date)
			End Get
		End Property

		''' <summary>
		''' Being Shared Shadows, it hides any base class member of the same name and is reached
		''' through this class's type, not through virtual dispatch.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB arrays are declared by upper bound, so sa(18) holds 19 names, one per typed
            ' property; a new field needs this bound raised as well as an entry added.
            Dim sa(18) As String
            Dim strAttributes() As Attribute = Nothing

            sa(0) = "OrderNumber"
            sa(1) = "OrderLineNumber"
            sa(2) = "OriginalOrderNumber"
            sa(3) = "OrganizationId"
            sa(4) = "OrganizationUnitId"
            sa(5) = "ShipMasterCustomerId"
            sa(6) = "ShipSubCustomerId"
            sa(7) = "FulfillStatusCode"
            sa(8) = "CycleBeginDate"
            sa(9) = "CycleEndDate"
            sa(10) = "Expirationdate"
            sa(11) = "GraceDate"
            sa(12) = "ProductId"
            sa(13) = "ProductCode"
            sa(14) = "ParentProduct"
            sa(15) = "ShortName"
            sa(16) = "Subsystem"
            sa(17) = "DigitalEditionFlag"
            sa(18) = "OptedOutDate"
            ' Builds the single-entry attribute filter, Bindable(True), that is handed to
            ' GetProperties.
            ReDim strAttributes(0)
            strAttributes(0) = New BindableAttribute(True)
            ' Descriptors come from the API type registered for the interface, not from this class
            ' directly; PropertyDescriptorCollection.Sort with the name array returns a copy
            ' ordered with those names first, so OrderNumber leads and OptedOutDate is nineteenth,
            ' followed by any remaining descriptors.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.WebInfo.IWebCustomerSubscriptionInfoView)), strAttributes).Sort(sa)
        End Function

    End Class

End Namespace
