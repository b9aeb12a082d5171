' Represents one lock box map master record as a serializable business object that implements
' ILockBoxMapMaster. Every property keeps its value in the inherited BusinessObject store, reading
' through Getter and writing through Setter with the property name as the key. The constructors
' only forward to BusinessObject, so all row, container and schema wiring happens there. The three
' validation methods throw here, so a caller gets a result only from an override.
' PropertyDescriptors gives data binding a fixed column order for the bindable properties of
' whichever concrete type the application registers for the interface.
Imports CALNENIX.API.Core

Namespace LockBoxInfo
	<System.Serializable(), _
	System.ComponentModel.Description("LockBox Map Master")> _
	Public Class LockBoxMapMaster
		Inherits BusinessObject
		Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster

#Region " New Methods "

		''' <summary>
		''' At this level the method throws NotImplementedException, and so do IsFieldPositionValid
		''' and ValidateSetup below. Being Overridable, they return a Boolean only when a derived
		''' class overrides them.
		''' </summary>
		Public Overridable Function IsFieldMappingComplete() As Boolean _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.IsFieldMappingComplete

			Throw New NotImplementedException(" IsFieldMappingComplete is not implemeted in the generated layer.  Please use the base layer method.")

		End Function

		Public Overridable Function IsFieldPositionValid() As Boolean _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.IsFieldPositionValid

			Throw New NotImplementedException(" IsFieldPositionValid is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		Public Overridable Function ValidateSetup() As Boolean _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ValidateSetup

			Throw New NotImplementedException(" ValidateSetup is not implemeted in the generated layer.  Please use the base layer method.")

		End Function

#End Region
	
#Region " " 'Class Body
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Passes Nothing as the DataRow, so the object is tied to its container with no row
			' supplied.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor that hands the SerializationInfo and StreamingContext
		''' unchanged to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Reports LockBoxMapMasters as the collection type that holds these objects.
				Return GetType(LockBoxMapMasters)
			End Get
		End Property

		Public Overridable Property MapId() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.MapId
			Get
				' Each string key passed to Getter and Setter must match the property name the
				' base store uses. A mismatch would reach a different slot or none at all.
				Return CStr(Getter("MapId"))
			End Get
			Set(ByVal Value As String)
				Setter("MapId", Value)
			End Set
		End Property

		Public Overridable Property RecordTypeCode() As CALNENIX.API.Core.ICode _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.RecordTypeCode
			Get
				Return CType(Getter("RecordTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("RecordTypeCode", Value)
			End Set
		End Property

		Public Property RecordTypeCodeString() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.RecordTypeCodeString
			Get
				' Reads the same stored RecordTypeCode slot through the two-argument Getter
				' overload and converts the result with CStr. This gives a string view of the code
				' that RecordTypeCode holds.
				Return CStr(Getter("RecordTypeCode", True))
			End Get
			Set(ByVal Value As String)
				' Looks up Value in the List of the current RecordTypeCode and converts that entry
				' to a code object, then assigns it through RecordTypeCode. RecordTypeCode must
				' already be non-Nothing, or this line raises NullReferenceException.
				Me.RecordTypeCode = Me.RecordTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property OrganizationId() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.OrganizationUnitId
			Get
				Return CStr(Getter("OrganizationUnitId"))
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property Identifier() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.Identifier
			Get
				Return CStr(Getter("Identifier"))
			End Get
			Set(ByVal Value As String)
				Setter("Identifier", Value)
			End Set
		End Property

		Public Overridable Property StartPosition() As Integer _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.StartPosition
			Get
				' CInt turns a Nothing from Getter into 0, so an unset position reads as 0 and not
				' as an error.
				Return CInt(Getter("StartPosition"))
			End Get
			Set(ByVal Value As Integer)
				Setter("StartPosition", Value)
			End Set
		End Property

		Public Overridable Property EndPosition() As Integer _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.EndPosition
			Get
				Return CInt(Getter("EndPosition"))
			End Get
			Set(ByVal Value As Integer)
				Setter("EndPosition", Value)
			End Set
		End Property

		Public Overridable Property ValidFlag() As Boolean _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ValidFlag
			Get
				Return CBool(Getter("ValidFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("ValidFlag", Value)
			End Set
		End Property

		Public Overridable Property ComplexFileFlag() As Boolean _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ComplexFileFlag
			Get
				Return CBool(Getter("ComplexFileFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("ComplexFileFlag", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property Details() As CALNENIX.API.LockBoxInfo.ILockBoxMapDetails _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.Details
			Get
				' Read-only with no setter; the child collection comes from the base store. CType
				' throws InvalidCastException if the stored object does not implement
				' ILockBoxMapDetails.
				Return CType(Getter("Details"), CALNENIX.API.LockBoxInfo.ILockBoxMapDetails)
			End Get
		End Property

		''' <summary>
		''' This audit value and the three after it have no setter, so callers cannot assign them
		''' through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		Public Overridable ReadOnly Property ReceiptTypes() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.ReceiptTypes
			Get
				Return CType(Getter("ReceiptTypes"), CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes)
			End Get
		End Property

		Public Overridable ReadOnly Property LckMapInfo() As CALNENIX.API.LockBoxInfo.ILockBoxMap _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.LckMapInfo
			Get
				Return CType(Getter("LckMapInfo"), CALNENIX.API.LockBoxInfo.ILockBoxMap)
			End Get
		End Property

		Public Overridable ReadOnly Property LckMapReceiptTypes() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes _
			Implements CALNENIX.API.LockBoxInfo.ILockBoxMapMaster.LckMapReceiptTypes
			Get
				Return CType(Getter("LckMapReceiptTypes"), CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes)
			End Get
		End Property

		''' <summary>
		''' Returns the descriptors of properties marked Bindable(True), ordered by the 14 names
		''' below. Sort(String()) puts the listed names first in that order and the remaining
		''' descriptors after them in default order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim attributes() As System.Attribute
			Dim props As System.ComponentModel.PropertyDescriptorCollection

			' Declaring strings(13) makes 14 slots, indexes 0 to 13, one for each name assigned
			' below.
			Dim strings(13) As String
			ReDim attributes(0)

			strings(0) = "MapId"
			strings(1) = "RecordTypeCode"
			strings(2) = "OrganizationId"
			strings(3) = "OrganizationUnitId"
			strings(4) = "Identifier"
			strings(5) = "StartPosition"
			strings(6) = "EndPosition"
			strings(7) = "ValidFlag"
			strings(8) = "ComplexFileFlag"
			strings(9) = "AddedBy"
			strings(10) = "AddedOn"
			strings(11) = "ChangedBy"
			strings(12) = "ChangedOn"
			strings(13) = "ConcurrencyId"

			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' Resolves the concrete type through App.GetAPITypeForInterface instead of using
			' GetType(LockBoxMapMaster). The descriptors therefore come from whatever class the
			' application maps to ILockBoxMapMaster.
			props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapMaster)), attributes)
			Return props.Sort(strings)
		End Function
#End Region

	End Class
End Namespace
