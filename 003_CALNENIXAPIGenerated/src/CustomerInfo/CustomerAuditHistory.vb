' Defines the single customer audit history record that the CustomerAuditHistories collection
' holds. Each typed property reads and writes through the base Getter and Setter by a string name,
' and that name must match a property name in the collection's InitializeSchema. The two code
' properties also have string forms that convert between a code value and the lookup list. The
' record-stamp fields and ConcurrencyId are read-only here. The shared PropertyDescriptors fixes
' the order in which bound columns appear.
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
	<Serializable(), Description("Customer Audit History")>
	Partial Public Class CustomerAuditHistory
		Inherits BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory

		Public Sub New
			MyBase.New
		End Sub

		''' <summary>
		''' Creates an item owned by Container with no data row; the base is passed Nothing for the
		''' row.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates an item over an existing DataRow, as when the item is built from loaded rows.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Points back to the collection class, so the base can tie an item to its list type and
		''' schema.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(CustomerAuditHistories)
			End Get
		End Property

		''' <summary>
		''' The string "CustomerAuditHistoryId" is the key used by Getter and Setter. Renaming it
		''' here without renaming it in InitializeSchema would leave the two out of step.
		''' </summary>
		Public Overridable Property CustomerAuditHistoryId as Long Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.CustomerAuditHistoryId
			Get
				Return Getter("CustomerAuditHistoryId")
			End Get
			Set(Value as Long)
				Setter("CustomerAuditHistoryId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId as String Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.MasterCustomerId
			Get
				Return Getter("MasterCustomerId")
			End Get
			Set(Value as String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId as Integer Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.SubCustomerId
			Get
				Return Getter("SubCustomerId")
			End Get
			Set(Value as Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property AuditDate as Date Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.AuditDate
			Get
				Return Getter("AuditDate")
			End Get
			Set(Value as Date)
				Setter("AuditDate", Value)
			End Set
		End Property

		Public Overridable Property ChangeCode as CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangeCode
			Get
				Return Getter("ChangeCode")
			End Get
			Set(Value as CALNENIX.API.Core.ICode)
				Setter("ChangeCode", Value)
			End Set
		End Property

		''' <summary>
		''' String form of ChangeCode. The getter asks Getter for the code's string form through its
		''' second argument.
		''' </summary>
		Public Property ChangeCodeString as String Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangeCodeString
			Get
				Return CType(Getter("ChangeCode",True),String)
			End Get
			Set(Value as String)
				' Looks up Value in the current ChangeCode's List and converts the match with
				' ToCodeObject. It then assigns through the ChangeCode property, so the same
				' Setter path is used.
				ChangeCode = ChangeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property ChangeSubcode as CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangeSubcode
			Get
				Return Getter("ChangeSubcode")
			End Get
			Set(Value as CALNENIX.API.Core.ICode)
				Setter("ChangeSubcode", Value)
			End Set
		End Property

		Public Property ChangeSubcodeString as String Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangeSubcodeString
			Get
				Return CType(Getter("ChangeSubcode",True),String)
			End Get
			Set(Value as String)
				ChangeSubcode = ChangeSubcode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Typed as Object to match the schema's Object type for the text column.
		''' </summary>
		Public Overridable Property ChangeText as Object Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangeText
			Get
				Return Getter("ChangeText")
			End Get
			Set(Value as Object)
				Setter("ChangeText", Value)
			End Set
		End Property

		''' <summary>
		''' The record-stamp properties have no setters, so calling code can read them but cannot
		''' change them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy as String Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn as Date Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy as String Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn as Date Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		''' <summary>
		''' ConcurrencyId is also read-only here.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId as Long Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistory.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

		''' <summary>
		''' Returns the bindable properties of the mapped item type in a fixed display order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' A VB bound of 11 gives twelve slots, one for each name listed below.
			Dim p_PropertyNames(11) As String
			Dim p_PropertyAttributes() As Attribute = { _
			     New System.ComponentModel.BindableAttribute(True)}

			'Initialize the sort order array in the order
			'the properties will be displayed.
			p_PropertyNames(0) = "CustomerAuditHistoryId"
			p_PropertyNames(1) = "MasterCustomerId"
			p_PropertyNames(2) = "SubCustomerId"
			p_PropertyNames(3) = "AuditDate"
			p_PropertyNames(4) = "ChangeCode"
			p_PropertyNames(5) = "ChangeSubcode"
			p_PropertyNames(6) = "ChangeText"
			p_PropertyNames(7) = "AddedBy"
			p_PropertyNames(8) = "AddedOn"
			p_PropertyNames(9) = "ChangedBy"
			p_PropertyNames(10) = "ChangedOn"
			p_PropertyNames(11) = "ConcurrencyId"

			' TypeCache returns only the properties carrying Bindable(True), which Sort then
			' arranges in the order of the names above. A new bindable property should be added to
			' this list for its place in the order to be fixed here.
			With App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAuditHistory)), p_PropertyAttributes)
				Return .Sort(p_PropertyNames)
			End With

		End Function

	End Class
End Namespace
