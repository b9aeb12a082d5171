' Holds one order or order line tied to a customer address, with identifying numbers, address-role
' flags, display fields and a selection flag, plus a link back to the owning collection. Every
' property is a plain read and write of its field. None of the setters raises PropertyChanged, so
' a binding only hears about a change when a caller invokes NotifyPropertyChanged with the
' property name.
Option Strict Off
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace OrderInfo
	<Serializable()> _
  <System.ComponentModel.Bindable(True),
  System.ComponentModel.ToolboxItem(False),
  System.ComponentModel.ListBindable(True)>
	Public Class OrderPerAddressID
		Implements IOrderPerAddressID, INotifyPropertyChanged

#Region "Member Variables"
		''' <summary>
		''' Unlike the string fields below, this field has no initializer and starts as Nothing.
		''' </summary>
		Private _MasterCustomerID As String
		Private _SubCustomerID As Integer
		Private _CusAddressID As Long
		Private _OrderNumber As String = String.Empty
		Private _OrderLineNumber As Integer = 0
		Private _Subsystem As String = String.Empty
		Private _IsMasterShipTo As Boolean = False
		Private _IsMasterBillTo As Boolean = False
		Private _IsLineShipTo As Boolean = False
		Private _ProductName As String = String.Empty
		Private _ShipToName As String = String.Empty
		''' <summary>
		''' Starts at the date part of DateTime.MinValue, which is already midnight, so an unset
		''' date reads as that minimum.
		''' </summary>
		Private _OrderDate As Date = DateTime.MinValue.Date
		Private _OrderStatus As String = String.Empty
		''' <summary>
		''' Rows start out selected.
		''' </summary>
		Private _Selected As Boolean = True
		Private _Container As IOrdersPerAddressID

#End Region
#Region "CodeProperty"

		Public Property MasterCustomerID() As String Implements IOrderPerAddressID.MasterCustomerID
			Get
				Return _MasterCustomerID
			End Get
			Set(ByVal value As String)
				_MasterCustomerID = value
			End Set
		End Property
		Public Property SubCustomerID() As Integer Implements IOrderPerAddressID.SubCustomerID
			Get
				Return _SubCustomerID
			End Get
			Set(ByVal value As Integer)
				_SubCustomerID = value
			End Set
		End Property
		
		Public Property CusAddressID() As Long Implements IOrderPerAddressID.CusAddressID
			Get
				Return _CusAddressID
			End Get
			Set(ByVal value As Long)
				_CusAddressID = value
			End Set
		End Property
		
		Public Property OrderNumber() As String Implements IOrderPerAddressID.OrderNumber
			Get
				Return _OrderNumber
			End Get
			Set(ByVal value As String)
				_OrderNumber = value
			End Set
		End Property
		
		Public Property OrderLineNumber() As Integer Implements IOrderPerAddressID.OrderLineNumber
			Get
				Return _OrderLineNumber
			End Get
			Set(ByVal value As Integer)
				_OrderLineNumber = value
			End Set
		End Property
		
		Public Property Subsystem() As String Implements IOrderPerAddressID.Subsystem
			Get
				Return _Subsystem
			End Get
			Set(ByVal value As String)
				_Subsystem = value
			End Set
		End Property
		
		Public Property IsMasterShipTo() As Boolean Implements IOrderPerAddressID.IsMasterShipTo
			Get
				Return _IsMasterShipTo
			End Get
			Set(ByVal value As Boolean)
				_IsMasterShipTo = value
			End Set
		End Property
		
		Public Property IsMasterBillTo() As Boolean Implements IOrderPerAddressID.IsMasterBillTo
			Get
				Return _IsMasterBillTo
			End Get
			Set(ByVal value As Boolean)
				_IsMasterBillTo = value
			End Set
		End Property
		
		Public Property IsLineShipTo() As Boolean Implements IOrderPerAddressID.IsLineShipTo
			Get
				Return _IsLineShipTo
			End Get
			Set(ByVal value As Boolean)
				_IsLineShipTo = value
			End Set
		End Property
		
		Public Property ShipToName() As String Implements IOrderPerAddressID.ShipToName
			Get
				Return _ShipToName
			End Get
			Set(ByVal value As String)
				_ShipToName = value
			End Set
		End Property
		
		Public Property ProductName() As String Implements IOrderPerAddressID.ProductName
			Get
				Return _ProductName
			End Get
			Set(ByVal value As String)
				_ProductName = value
			End Set
		End Property
		
		Public Property OrderStatus() As String Implements IOrderPerAddressID.OrderStatus
			Get
				Return _OrderStatus
			End Get
			Set(ByVal value As String)
				_OrderStatus = value
			End Set
		End Property
		
		Public Property OrderDate() As DateTime Implements IOrderPerAddressID.OrderDate
			Get
				Return _OrderDate
			End Get
			Set(ByVal value As DateTime)
				_OrderDate = value
			End Set
		End Property
		
		Public Property Selected() As Boolean Implements IOrderPerAddressID.Selected
			Get
				Return _Selected
			End Get
			Set(ByVal value As Boolean)
				_Selected = value
			End Set
		End Property
		
		Public Property Container() As IOrdersPerAddressID Implements IOrderPerAddressID.Container
			Get
				Return _Container
			End Get
			Set(value As IOrdersPerAddressID)
				' Only the first non-Nothing assignment sticks and later sets are ignored, so a
				' row cannot be moved to another container through this property; assigning
				' Nothing before that leaves it unset.
				If _Container Is Nothing Then _Container = value
			End Set
		End Property
		''' <summary>
		''' Declared for data binding, but raised only through NotifyPropertyChanged.
		''' </summary>
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region
#Region "Methods"


		''' <summary>
		''' Callers must pass the property name themselves. The catch rethrows with a bare Throw, so
		''' an exception from a handler reaches the caller with its original stack.
		''' </summary>
		Public Sub NotifyPropertyChanged(ByVal propertyName As String)
			Try
				RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			Catch ex As Exception
				Throw
			End Try

		End Sub

		''' <summary>
		''' All state comes from the field initializers and from later property sets.
		''' </summary>
		Public Sub New()
		End Sub


#End Region

	End Class

End Namespace
