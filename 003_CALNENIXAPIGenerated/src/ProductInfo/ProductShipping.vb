Option Strict On
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace ProductInfo


''' <summary>
''' Provides product shipping information
''' </summary>
'''
<Serializable()> _
<DescriptionAttribute("Product Shipping")> _
Public Class ProductShipping
		Inherits BusinessObject
		Implements IProductShipping

#Region "Class Data"
		''' <summary>
		''' Friend, so other code in the assembly can set it. IsBeginDateValid returns this field as
		''' stored and does not inspect the data row, so it stays False until something assigns it.
		''' </summary>
		Friend _IsBeginDateValid As Boolean
		''' <summary>
		''' Starts as String.Empty, so Subsystem returns an empty string rather than Nothing until a
		''' value is assigned.
		''' </summary>
		Friend _Subsystem As String = String.Empty
		Friend _IsKeyValid As Boolean
#End Region

#Region "Constructors"

#Region "Standard Constructor"
		''' <summary>
		''' Creates a new instance
		''' </summary>
		''' <remarks>This constructor allows you to use the dynamic type system with this class without specifying a container or data row</remarks>
		Public Sub New()
			MyBase.New()
		End Sub


		''' <summary>
		''' Creates a new instance of this class that is not part of a collection (collection is set for this object by the collection when constructed)
		''' </summary>
		''' <param name="Container"></param>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Creates a new instance and populates it from the data
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates a new instance
		''' </summary>
		''' <param name="Schema">The schema to use for this instance.</param>
		''' <remarks>This constructor is used for customization of the object at runtime.  This constructor is not accessible to application level code and used primarily by the ORM mapping sub system</remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#End Region
#Region "Collection Type"
		''' <summary>
		''' Tells the base class which collection type holds instances of this object. It must stay
		''' in step with the ProductShippings class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(ProductShippings)
			End Get
		End Property
#End Region


#Region "Interface Implementation"
#Region "Value Properties"
		''' <summary>
		''' Gets or sets the ProductId value for this instance
		''' </summary>
		''' <value>Long</value>
		''' <returns>Long</returns>
		Public Overridable Property ProductId() As Long Implements IProductShipping.ProductId
			Get
				' CLng turns Nothing into 0, but throws InvalidCastException on DBNull. An unset
				' column can therefore read as zero or fail, depending on what Getter returns.
				Return CLng(Getter("ProductId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ProductId", Value)
			End Set
		End Property
#End Region

#Region "Code Properties"
		''' <summary>
		''' Gets or sets the ShipViaCode value for this instance
		''' </summary>
		''' <value>ICode</value>
		''' <returns>ICode</returns>
		''' <remarks>This property represents the shipping method of an order.  Refer to the Ship-Via Code property list item in the Constructing Inventory Keys and Tickets Design Document</remarks>
		Public Overridable Property ShipViaCode() As ICode Implements IProductShipping.ShipViaCode
			Get
				Return CType(Getter("ShipViaCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ShipViaCode", Value)
			End Set
		End Property

		''' <summary>
		''' Gets or sets the ShipViaCodeString value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This property represents the shipping method of an order.  Refer to the Ship-Via Code property list item in the Constructing Inventory Keys and Tickets Design Document</remarks>
		Public Property ShipViaCodeString() As String Implements IProductShipping.ShipViaCodeString
			Get
				' Passing True asks Getter for the code's string form, so reading this property
				' does not go through the ICode object.
				Return CStr(Getter("ShipViaCode", True))
			End Get
			Set(ByVal Value As String)
				' The string is resolved through the list of the current ShipViaCode. That means
				' ShipViaCode must already hold a code object before this setter runs, or the
				' member access on Nothing throws NullReferenceException.
				ShipViaCode = ShipViaCode.List(Value).ToCodeObject()
			End Set
		End Property
#End Region

#Region "Date Properties"
		''' <summary>
		''' Gets or sets the EffectiveBeginDate value for this instance
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		''' <remarks>This property represents the value of starting date to identify intended shipping rule for an order</remarks>
		Public Overridable Property EffectiveBeginDate() As Date Implements IProductShipping.EffectiveBeginDate
			Get
				' CDate turns Nothing into Date.MinValue (1/1/0001) and throws on DBNull, so an
				' unset begin date may look like a real date.
				Return CDate(Getter("EffectiveBeginDate"))
			End Get
			Set(ByVal Value As Date)
				Setter("EffectiveBeginDate", Value)
			End Set
		End Property

		''' <summary>
		''' Gets or sets the EffectiveEndDate value for this instance
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		''' <remarks>This property represents the value of ending date to identify intended shipping rule for an order</remarks>
		Public Overridable Property EffectiveEndDate() As Date Implements IProductShipping.EffectiveEndDate
			Get
				Return CDate(Getter("EffectiveEndDate"))
			End Get
			Set(ByVal Value As Date)
				Setter("EffectiveEndDate", Value)
			End Set
		End Property
#End Region

#Region "Code Properties"
		''' <summary>
		''' Gets or sets the ShippingCalculationCode value for this instance
		''' </summary>
		''' <value>ICode</value>
		''' <returns>ICode</returns>
		''' <remarks>This code property represents the method used to calculate the shipping charges</remarks>
		Public Overridable Property ShippingCalculationCode() As ICode Implements IProductShipping.ShippingCalculationCode
			Get
				Return CType(Getter("ShippingCalculationCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("ShippingCalculationCode", Value)
			End Set
		End Property

		''' <summary>
		''' Gets or sets the ShippingCalculationCodeString value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This code property represents the method used to calculate the shipping charges</remarks>
		Public Property ShippingCalculationCodeString() As String Implements CALNENIX.API.ProductInfo.IProductShipping.ShippingCalculationCodeString
			Get
				Return CStr(Getter("ShippingCalculationCode", True))
			End Get
			Set(ByVal Value As String)
				' Same rule as ShipViaCodeString: ShippingCalculationCode must already be set,
				' because its list is used to resolve the new value.
				ShippingCalculationCode = ShippingCalculationCode.List(Value).ToCodeObject()
			End Set
		End Property
#End Region

#Region "Decimal Properties"
		''' <summary>
		''' Gets or sets the SurchargeAmount value for this instance
		''' </summary>
		''' <value>Decimal</value>
		''' <returns>Decimal</returns>
		''' <remarks>This value property represents a shipping fees to be added to an order</remarks>
		Public Overridable Property SurchargeAmount() As Decimal Implements IProductShipping.SurchargeAmount
			Get
				' CDec turns Nothing into 0D, which cannot be told apart from a surcharge that
				' really is zero.
				Return CDec(Getter("SurchargeAmount"))
			End Get
			Set(ByVal Value As Decimal)
				Setter("SurchargeAmount", Value)
			End Set
		End Property

		''' <summary>
		''' Gets or sets the OverrideAmount value for this instance
		''' </summary>
		''' <value>Decimal</value>
		''' <returns>Decimal</returns>
		''' <remarks>This value property represents a flat amount for overriding the shipping charges</remarks>
		Public Overridable Property OverrideAmount() As Decimal Implements IProductShipping.OverrideAmount
			Get
				' The override amount is returned as stored; nothing in this class decides whether
				' it replaces the calculated charge.
				Return CDec(Getter("OverrideAmount"))
			End Get
			Set(ByVal Value As Decimal)
				Setter("OverrideAmount", Value)
			End Set
		End Property
#End Region

#Region "String Properties"
		''' <summary>
		''' Read-only. Gets the AddedBy value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This property represents the user inserting a record</remarks>
		Public ReadOnly Overridable Property AddedBy() As String Implements IProductShipping.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		''' <summary>
		''' Read-only. Gets the ChangedBy value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This property represents the user updating record</remarks>
		Public ReadOnly Overridable Property ChangedBy() As String Implements IProductShipping.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property
#End Region

#Region "Date Properties"
		''' <summary>
		''' Read-only. Gets the AddedOn value for this instance
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		''' <remarks>This property represents the date when a record is inserted</remarks>
		Public ReadOnly Overridable Property AddedOn() As Date Implements IProductShipping.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' Read-only. Gets the ChangedOn value for this instance
		''' </summary>
		''' <value>Date</value>
		''' <returns>Date</returns>
		''' <remarks>This property represents the date when a record is updated</remarks>
		Public ReadOnly Overridable Property ChangedOn() As Date Implements IProductShipping.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property
#End Region

#Region "Numeric ID Properties"
		''' <summary>
		''' Read-only. Gets the ConcurrencyId value for this instance
		''' </summary>
		''' <value>Long</value>
		''' <returns>Long</returns>
		''' <remarks>This property represents how many times the updating statement is processed</remarks>
		Public ReadOnly Overridable Property ConcurrencyId() As Long Implements IProductShipping.ConcurrencyId
			Get
				' There is no setter, so application code cannot change this value. Only code
				' working on the data row directly can.
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property
#End Region

#Region "Object Properties"
		''' <summary>
		''' Gets the IProduct object for this instance
		''' </summary>
		''' <value>IProduct object</value>
		''' <returns>Returns the IProduct object for this instance.</returns>
		Public Overridable ReadOnly Property Product() As IProduct Implements IProductShipping.Product
			Get
				' Read-only. The related product is produced by Getter, not assigned through this
				' object.
				Return CType(Getter("Product"), IProduct)
			End Get
		End Property
#End Region

#Region "Read-only Utility Properties"
		''' <summary>
		''' Returns a boolean value indicating whether the BeginDate property has a valid value
		''' </summary>
		''' <value>Boolean</value>
		''' <returns>Returns True if the BeginDate property has a valid value</returns>
		''' <remarks>You may test a value for intellegence by querying this property.  The property returns false if the value of the CALNENIX.API.Core.BusinessObject.BeginDate property has not yet been intialized in the BusinessObject's datarow</remarks>
		Public Overridable ReadOnly Property IsBeginDateValid() As Boolean Implements IProductShipping.IsBeginDateValid
			Get
				Return _IsBeginDateValid
			End Get
		End Property
		''' <summary>
		''' Returns the subsystem value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>For more information on subsystems see the discussion on the <see cref="CALNENIX.Enumerations.NamespaceEnum">NamespaceEnum</see> enumeration.  T*EDI uses three alphabetic characters to identify subsystems.  These correspond to the 10x11 multipurpose form codes generated by the T*EXECUTIVE accounting system.  See <see cref="CALNENIX.Enumerations.NamespaceEnum">NamespaceEnum</see> for alphabetic subsystem codes.  This property is overridden in generated classes to return the appropriate subsystem key for a class.  The value placed in this field directly corresponds to a value currently in the SUBSYSTEM database look-up table.  Manually updated values in this field must correspond to the values in the SUBSYSTEM look-up table.</remarks>
		Public Overridable ReadOnly Property Subsystem() As String Implements IProductShipping.Subsystem
			Get
				Return _Subsystem
			End Get
		End Property

		''' <summary>
		''' Returns a boolean value indicating whether the Key of this object has a valid value
		''' </summary>
		''' <value>Boolean</value>
		''' <returns>Returns True if the the KEY property has a valid value.</returns>
		''' <remarks>This read only property is used for global key validation upon object saving.  It may also be used in presentation layer applications to check the completness of a key.  This property is overridden in all generated child classes.</remarks>
		Public Overridable ReadOnly Property IsKeyValid() As Boolean Implements IProductShipping.IsKeyValid
			Get
				' Returns the stored field rather than checking ProductId and the other key
				' columns. A caller that changes key values does not change this result.
				Return _IsKeyValid
			End Get
		End Property

		''' <summary>
		''' Gets the IOrderShippingSchedules object for this instance
		''' </summary>
		''' <value>IOrderShippingSchedules object</value>
		''' <returns>Returns the IOrderShippingSchedules object for this instance.</returns>
		Public Overridable ReadOnly Property ShippingScheduleInfo() As IOrderShippingSchedules Implements IProductShipping.ShippingScheduleInfo
			Get
				Return CType(Getter("ShippingScheduleInfo"), IOrderShippingSchedules)
			End Get
		End Property

		''' <summary>
		''' Gets the IOrderShippingSimpleDetails object for this instance
		''' </summary>
		''' <value>IOrderShippingSimpleDetails object</value>
		''' <returns>Returns the IOrderShippingSimpleDetails object for this instance.</returns>
		Public Overridable ReadOnly Property ShippingSimpleDetailsInfo() As IOrderShippingSimpleDetails Implements IProductShipping.ShippingSimpleDetailsInfo
			Get
				Return CType(Getter("ShippingSimpleDetailsInfo"), IOrderShippingSimpleDetails)
			End Get
		End Property

#End Region

#Region "Code Properties"
		''' <summary>
		''' Gets or sets the DomesticOrForeign value for this instance
		''' </summary>
		''' <value>ICode</value>
		''' <returns>ICode</returns>
		''' <remarks>This code property represents whether an order is domestic or foreign</remarks>
		Public Overridable Property DomesticOrForeign() As ICode Implements IProductShipping.DomesticOrForeign
			Get
				Return CType(Getter("DomesticOrForeign"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("DomesticOrForeign", Value)
			End Set
		End Property

		''' <summary>
		''' Gets or sets the DomesticOrForeignString value for this instance
		''' </summary>
		''' <value>String</value>
		''' <returns>String</returns>
		''' <remarks>This code property represents whether an order is domestic or foreign</remarks>
		Public Property DomesticOrForeignString() As String Implements IProductShipping.DomesticOrForeignString
			Get
				Return CStr(Getter("DomesticOrForeign", True))
			End Get
			Set(ByVal Value As String)
				' DomesticOrForeign must already hold a code object, because its list is used to
				' look up the new string value.
				DomesticOrForeign = DomesticOrForeign.List(Value).ToCodeObject()
			End Set
		End Property
#End Region


		''' <summary>
		''' At this layer the method always throws. Callers need an instance of a derived type that
		''' overrides it.
		''' </summary>
		Public Overridable Function CalculateShippingAmount() As Decimal Implements IProductShipping.CalculateShippingAmount
			Throw New NotImplementedException(" CalculateShippingAmount is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
#End Region


#Region "Shared PropertyDescriptors method for the purpose of strong type global UI binding"
		''' <summary>
		''' Provides a shared PropertyDescriptors mehtod for the purpose of strong type global UI binding.
		''' </summary>
		''' <value>PropertyDescriptorCollection</value>
		''' <returns>Returns a PropertyDescriptorCollection used to strongly type data bindings.</returns>
		''' <remarks>This method is used to provide a strong-type binding suitable for the Visual Studio integrated development environment</remarks>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' VB array bounds are upper bounds, so Sort(12) holds 13 names, indexes 0 through 12.
			' A new entry needs the bound raised as well.
			Dim Sort(12) As String
			Dim Attr(0) As System.Attribute
			Sort(0) = "ProductId"
			Sort(1) = "ShipViaCode"
			Sort(2) = "EffectiveBeginDate"
			Sort(3) = "EffectiveEndDate"
			Sort(4) = "ShippingCalculationCode"
			Sort(5) = "SurchargeAmount"
			Sort(6) = "OverrideAmount"
			Sort(7) = "AddedBy"
			Sort(8) = "AddedOn"
			Sort(9) = "ChangedBy"
			Sort(10) = "ChangedOn"
			Sort(11) = "ConcurrencyId"
			Sort(12) = "DomesticOrForeign"

			' Only properties marked Bindable(True) are kept. A property without that attribute
			' never appears, even if it is listed in Sort.
			Attr(0) = New System.ComponentModel.BindableAttribute(True)
			Dim Cols As PropertyDescriptorCollection

			' The concrete type is looked up from the interface, so a substituted implementation
			' is described instead of this class.
			Cols = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductShipping)), Attr)

			' Names in Sort come first in that order, and any other bindable properties follow in
			' default order. A name in Sort that matches no property has no effect.
			Return Cols.Sort(Sort)
		End Function
#End Region


  End Class

End Namespace
