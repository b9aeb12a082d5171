' Exposes one membership product record as a read-only business object. Every property is fetched
' by name through the inherited Getter, so the class keeps no fields of its own; all values live
' in the base BusinessObject, set up from a container and row, a schema, or serialized data
' depending on which constructor ran. Each coded column is offered twice: once as ICode, and once
' as a String read of the same column name with True passed to Getter. ContainerType pairs
' instances with MembershipProductViewList. The shared PropertyDescriptors builds the bindable
' property list in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MembershipInfo
Imports System.Runtime.Serialization

Namespace MembershipInfo
''' <summary>
''' Serializable, together with the SerializationInfo constructor below, lets instances be
''' serialized and restored. The Description attribute text is what component-model tools show for
''' the type.
''' </summary>
<Serializable()> <System.ComponentModel.Description("Membership Product View")> Public Class MembershipProductView
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.MembershipInfo.IMembershipProductView

#Region "Initialization"
	''' <summary>
	''' Does no setup of its own, so the object has only what BusinessObject's default constructor
	''' gives it, with no container, row or schema passed in.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object belongs to Container but starts without backing
	''' data. What the properties then return depends on how the base Getter handles the absent row.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Each DataRow given here becomes the backing store, and every property getter below reads its
	''' column from it by name.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object from a schema instead of a container and row; what the properties return
	''' is then decided by the base class.
	''' </summary>
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Forwards info and context unchanged, so the restored state is entirely whatever
	''' BusinessObject writes and reads during serialization.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region "Overloads Properties"
	''' <summary>
	''' Reports MembershipProductViewList as the collection type for this object. The value is fixed
	''' and does not depend on the Container actually passed to a constructor.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(MembershipProductViewList)
		End Get
	End Property

#End Region

#Region "Properties"

	''' <summary>
	''' The string passed to Getter must keep matching the underlying field name.
	''' PropertyDescriptors separately lists these property names for ordering, so renaming a
	''' property also means updating that list.
	''' </summary>
	Public Overridable ReadOnly Property ProductId() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductId
		Get
			Return Getter(Of String)("ProductId")
		End Get
	End Property

	Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
	End Property

	Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
	End Property

	Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ParentProduct
		Get
			Return Getter(Of String)("ParentProduct")
		End Get
	End Property

	Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductCode
		Get
			Return Getter(Of String)("ProductCode")
		End Get
	End Property

	Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.Subsystem
		Get
			Return Getter(Of String)("Subsystem")
		End Get
	End Property

	Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ShortName
		Get
			Return Getter(Of String)("ShortName")
		End Get
	End Property

	Public Overridable ReadOnly Property LongName() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.LongName
		Get
			Return Getter(Of String)("LongName")
		End Get
	End Property

	Public Overridable ReadOnly Property MasterProductFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.MasterProductFlag
		Get
			Return Getter(Of String)("MasterProductFlag")
		End Get
	End Property

	''' <summary>
	''' The value comes from the generic Getter typed as ICode, so turning the stored column into a
	''' code object is left to the base class.
	''' </summary>
	Public Overridable ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductTypeCode
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("ProductTypeCode")
		End Get
	End Property

	''' <summary>
	''' Reads the same "ProductTypeCode" column as ProductTypeCode, but as String, with True as the
	''' extra Getter argument. Like the other ...String properties, it is not Overridable. It is
	''' also not named in PropertyDescriptors' order list, so if it appears in that collection, Sort
	''' places it after the listed names.
	''' </summary>
	Public ReadOnly Property ProductTypeCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductTypeCodeString
		Get
			Return Getter(Of String)("ProductTypeCode", True)
		End Get
	End Property

	Public Overridable ReadOnly Property PricingMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.PricingMethodCode
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("PricingMethodCode")
		End Get
	End Property

	Public ReadOnly Property PricingMethodCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.PricingMethodCodeString
		Get
			Return Getter(Of String)("PricingMethodCode", True)
		End Get
	End Property

	''' <summary>
	''' The percentage is returned as String, not a number, so any arithmetic needs the caller to
	''' parse it first, e.g. "10" to 10.
	''' </summary>
	Public Overridable ReadOnly Property PackageDiscountPercent() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.PackageDiscountPercent
		Get
			Return Getter(Of String)("PackageDiscountPercent")
		End Get
	End Property

	Public Overridable ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductClassCode
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("ProductClassCode")
		End Get
	End Property

	Public ReadOnly Property ProductClassCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductClassCodeString
		Get
			Return Getter(Of String)("ProductClassCode", True)
		End Get
	End Property

	Public Overridable ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductStatusCode
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("ProductStatusCode")
		End Get
	End Property

	Public ReadOnly Property ProductStatusCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductStatusCodeString
		Get
			Return Getter(Of String)("ProductStatusCode", True)
		End Get
	End Property

	''' <summary>
	''' DateTime is a value type, so this property has no null result. How an empty column becomes a
	''' DateTime is decided by Getter.
	''' </summary>
	Public Overridable ReadOnly Property ProductStatusDate() As System.DateTime Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductStatusDate
		Get
			Return Getter(Of System.DateTime)("ProductStatusDate")
		End Get
	End Property

	Public Overridable ReadOnly Property AvailableDate() As System.DateTime Implements CALNENIX.API.MembershipInfo.IMembershipProductView.AvailableDate
		Get
			Return Getter(Of System.DateTime)("AvailableDate")
		End Get
	End Property

	Public Overridable ReadOnly Property ExpirationDate() As System.DateTime Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ExpirationDate
		Get
			Return Getter(Of System.DateTime)("ExpirationDate")
		End Get
	End Property

	Public Overridable ReadOnly Property UnitOfMeasureCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.UnitOfMeasureCode
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("UnitOfMeasureCode")
		End Get
	End Property

	Public ReadOnly Property UnitOfMeasureCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.UnitOfMeasureCodeString
		Get
			Return Getter(Of String)("UnitOfMeasureCode", True)
		End Get
	End Property

	''' <summary>
	''' The only Decimal-typed property here; quantity per unit comes back as a number, unlike
	''' CumSoldQuantity and YtdSoldQuantity, which are Strings.
	''' </summary>
	Public Overridable ReadOnly Property QuantityPerUnit() As Decimal Implements CALNENIX.API.MembershipInfo.IMembershipProductView.QuantityPerUnit
		Get
			Return Getter(Of Decimal)("QuantityPerUnit")
		End Get
	End Property

	Public Overridable ReadOnly Property AvailableToOrdersFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.AvailableToOrdersFlag
		Get
			Return Getter(Of String)("AvailableToOrdersFlag")
		End Get
	End Property

	Public Overridable ReadOnly Property RenewableFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.RenewableFlag
		Get
			Return Getter(Of String)("RenewableFlag")
		End Get
	End Property

	Public Overridable ReadOnly Property ReturnableFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ReturnableFlag
		Get
			Return Getter(Of String)("ReturnableFlag")
		End Get
	End Property

	Public Overridable ReadOnly Property StandingOrderBackissFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.StandingOrderBackissFlag
		Get
			Return Getter(Of String)("StandingOrderBackissFlag")
		End Get
	End Property

	Public Overridable ReadOnly Property LastSoldDate() As System.DateTime Implements CALNENIX.API.MembershipInfo.IMembershipProductView.LastSoldDate
		Get
			Return Getter(Of System.DateTime)("LastSoldDate")
		End Get
	End Property

	''' <summary>
	''' CumSoldQuantity and YtdSoldQuantity are typed String here, so callers must convert them
	''' before comparing or summing.
	''' </summary>
	Public Overridable ReadOnly Property CumSoldQuantity() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.CumSoldQuantity
		Get
			Return Getter(Of String)("CumSoldQuantity")
		End Get
	End Property

	Public Overridable ReadOnly Property YtdSoldQuantity() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.YtdSoldQuantity
		Get
			Return Getter(Of String)("YtdSoldQuantity")
		End Get
	End Property

	Public Overridable ReadOnly Property DescriptionTextId() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.DescriptionTextId
		Get
			Return Getter(Of String)("DescriptionTextId")
		End Get
	End Property

	Public Overridable ReadOnly Property ProductUrl() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.ProductUrl
		Get
			Return Getter(Of String)("ProductUrl")
		End Get
	End Property

	''' <summary>
	''' Follows the same pair pattern as the ...Code properties: ICode here, and MemberGroupString
	''' for the String read with True.
	''' </summary>
	Public Overridable ReadOnly Property MemberGroup() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.MemberGroup
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("MemberGroup")
		End Get
	End Property

	Public ReadOnly Property MemberGroupString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.MemberGroupString
		Get
			Return Getter(Of String)("MemberGroup", True)
		End Get
	End Property

	Public Overridable ReadOnly Property Level1() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.Level1
		Get
			Return Getter(Of String)("Level1")
		End Get
	End Property

	Public Overridable ReadOnly Property Level2() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.Level2
		Get
			Return Getter(Of String)("Level2")
		End Get
	End Property

	Public Overridable ReadOnly Property Level3() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.Level3
		Get
			Return Getter(Of String)("Level3")
		End Get
	End Property

	Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.Description
		Get
			Return Getter(Of String)("Description")
		End Get
	End Property

	Public Overridable ReadOnly Property SubgroupMasterCustomer() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.SubgroupMasterCustomer
		Get
			Return Getter(Of String)("SubgroupMasterCustomer")
		End Get
	End Property

	Public Overridable ReadOnly Property SubgroupSubCustomer() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.SubgroupSubCustomer
		Get
			Return Getter(Of String)("SubgroupSubCustomer")
		End Get
	End Property

	Public Overridable ReadOnly Property RecalculateRenewalFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.RecalculateRenewalFlag
		Get
			Return Getter(Of String)("RecalculateRenewalFlag")
		End Get
	End Property

	Public Overridable ReadOnly Property RenewalAllComponentsFlag() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.RenewalAllComponentsFlag
		Get
			Return Getter(Of String)("RenewalAllComponentsFlag")
		End Get
	End Property

	''' <summary>
	''' The last code pair, and the last name (index 37) in PropertyDescriptors' order list.
	''' </summary>
	Public Overridable ReadOnly Property DefaultEndMask() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipProductView.DefaultEndMask
		Get
			Return Getter(Of CALNENIX.API.Core.ICode)("DefaultEndMask")
		End Get
	End Property

	Public ReadOnly Property DefaultEndMaskString() As String Implements CALNENIX.API.MembershipInfo.IMembershipProductView.DefaultEndMaskString
		Get
			Return Getter(Of String)("DefaultEndMask", True)
		End Get
	End Property

#End Region

#Region "Property Descriptors"

	''' <summary>
	''' Shared, so descriptors are available without an instance. The steps are: fill the order
	''' list, set a Bindable(True) filter, ask [Global].App for the API type mapped to
	''' IMembershipProductView, get that type's matching properties from TypeCache, then reorder
	''' them.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' VB array bounds are inclusive, so (37) gives 38 slots, indices 0 to 37, one per name
		' assigned below. Adding a name means raising this bound, or the extra assignment throws
		' IndexOutOfRangeException.
		Dim arrPDC(37) As String
		' (0) is the upper bound, so this holds exactly one attribute: the BindableAttribute set
		' further down.
		Dim arrAttributes(0) As Attribute
		arrPDC(0) = "ProductId"
		arrPDC(1) = "OrganizationId"
		arrPDC(2) = "OrganizationUnitId"
		arrPDC(3) = "ParentProduct"
		arrPDC(4) = "ProductCode"
		arrPDC(5) = "Subsystem"
		arrPDC(6) = "ShortName"
		arrPDC(7) = "LongName"
		arrPDC(8) = "MasterProductFlag"
		arrPDC(9) = "ProductTypeCode"
		arrPDC(10) = "PricingMethodCode"
		arrPDC(11) = "PackageDiscountPercent"
		arrPDC(12) = "ProductClassCode"
		arrPDC(13) = "ProductStatusCode"
		arrPDC(14) = "ProductStatusDate"
		arrPDC(15) = "AvailableDate"
		arrPDC(16) = "ExpirationDate"
		arrPDC(17) = "UnitOfMeasureCode"
		arrPDC(18) = "QuantityPerUnit"
		arrPDC(19) = "AvailableToOrdersFlag"
		arrPDC(20) = "RenewableFlag"
		arrPDC(21) = "ReturnableFlag"
		arrPDC(22) = "StandingOrderBackissFlag"
		arrPDC(23) = "LastSoldDate"
		arrPDC(24) = "CumSoldQuantity"
		arrPDC(25) = "YtdSoldQuantity"
		arrPDC(26) = "DescriptionTextId"
		arrPDC(27) = "ProductUrl"
		arrPDC(28) = "MemberGroup"
		arrPDC(29) = "Level1"
		arrPDC(30) = "Level2"
		arrPDC(31) = "Level3"
		arrPDC(32) = "Description"
		arrPDC(33) = "SubgroupMasterCustomer"
		arrPDC(34) = "SubgroupSubCustomer"
		arrPDC(35) = "RecalculateRenewalFlag"
		arrPDC(36) = "RenewalAllComponentsFlag"
		arrPDC(37) = "DefaultEndMask"
		' This single attribute is what gets passed as the filter argument to
		' TypeCache.GetProperties.
		arrAttributes(0) = New System.ComponentModel.BindableAttribute(True)
		' Properties are read from the type that [Global].App maps to the interface, not from Me's
		' type. The result therefore describes whichever type that mapping returns, which need not
		' be MembershipProductView.
		Dim retPDC As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipProductView)), arrAttributes)
		' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
		' descriptors first, in array order (ProductId, OrganizationId, …), followed by any others
		' in default alphabetical order. Names with no matching descriptor are skipped.
		Return retPDC.Sort(arrPDC)
	End Function

#End Region

End Class
End Namespace
