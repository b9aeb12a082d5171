' Represents one lockbox holding master record as a business object. Each property reads or writes
' a named field through the inherited Getter and Setter, so its string must match the field name
' used by the base class and schema. The constructors hand off to the base in several ways: empty,
' attached to an owning collection with or without a data row, from a schema, or from
' serialization data. Audit, concurrency, detail and batch members are read-only. Two string
' wrappers turn text into code objects, and PropertyDescriptors returns an ordered, bindable
' property set for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace LockBoxInfo
<Serializable()>
<Description("LockBox Holding Master")>
Public Class LockBoxHoldingMaster
	Inherits BusinessObject
	Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster

#Region "Constructors"
	''' <summary>
	''' Creates an object with no container or row, so all starting state comes from the base
	''' constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing for the row, so the object belongs to the collection but starts without
		' existing data.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
  End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor, needed because the class is marked Serializable; both arguments
	''' go to the base unchanged.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

#Region "Type"
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Names the collection type that holds these objects, so it must be kept in step with
			' LockBoxHoldingMasters.
			Return GetType(LockBoxHoldingMasters)
		End Get
	End Property

#End Region

#Region "Properties"
	''' <summary>
	''' Field names are plain strings, so a misspelling compiles and only fails when the field is
	''' looked up at run time; the same names are listed again for ordering in PropertyDescriptors.
	''' </summary>
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.OrganizationId
		Get
			Return Getter("OrganizationId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.OrganizationUnitId
		Get
			Return Getter("OrganizationUnitId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property Batch() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.Batch
		Get
			Return Getter("Batch")
		End Get
		Set(ByVal Value As String)
			Setter("Batch", Value)
		End Set
	End Property

	Public Overridable Property FileId() As Long Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.FileId
		Get
			Return Getter("FileId")
		End Get
		Set(ByVal Value As Long)
			Setter("FileId", Value)
		End Set
	End Property

	Public Overridable Property FileName() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.FileName
		Get
			Return Getter("FileName")
		End Get
		Set(ByVal Value As String)
			Setter("FileName", Value)
		End Set
	End Property

	Public Overridable Property CalculatedCount() As Long Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.CalculatedCount
		Get
			Return Getter("CalculatedCount")
		End Get
		Set(ByVal Value As Long)
			Setter("CalculatedCount", Value)
		End Set
	End Property

	Public Overridable Property BaseCalculatedAmount() As Decimal Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.BaseCalculatedAmount
		Get
			Return Getter("BaseCalculatedAmount")
		End Get
		Set(ByVal Value As Decimal)
			Setter("BaseCalculatedAmount", Value)
		End Set
	End Property

	Public Overridable Property ActualCalculatedAmount() As Decimal Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.ActualCalculatedAmount
		Get
			Return Getter("ActualCalculatedAmount")
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualCalculatedAmount", Value)
		End Set
	End Property

	Public Overridable Property PostedFlag() As Boolean Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.PostedFlag
		Get
			Return Getter("PostedFlag")
		End Get
		Set(ByVal Value As Boolean)
			Setter("PostedFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Audit and concurrency values have getters only, so callers can read them through this class
	''' but never assign them here.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.ConcurrencyId
		Get
			Return Getter("ConcurrencyId")
		End Get
	End Property

	''' <summary>
	''' The child details and the AR batch are read-only as well, and they are not in the ordering
	''' list in PropertyDescriptors.
	''' </summary>
	Public Overridable ReadOnly Property Details() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.Details
		Get
			Return Getter("Details")
		End Get
	End Property

	Public Overridable ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.BatchInfo
		Get
			Return Getter("BatchInfo")
		End Get
	End Property

	Public Overridable Property DonationParentProduct() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.DonationParentProduct
		Get
			Return Getter("DonationParentProduct")
		End Get
		Set(ByVal Value As String)
			Setter("DonationParentProduct", Value)
		End Set
	End Property

	Public Overridable Property DonationProductCode() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.DonationProductCode
		Get
			Return Getter("DonationProductCode")
		End Get
		Set(ByVal Value As String)
			Setter("DonationProductCode", Value)
		End Set
	End Property

	Public Overridable Property DonationRateStructure() As ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.DonationRateStructure
		Get
			Return Getter("DonationRateStructure")
		End Get
		Set(ByVal Value As ICode)
			Setter("DonationRateStructure", Value)
		End Set
	End Property

	Public Property DonationRateStructureString() As String
		Get
			' Passes True as a second argument to Getter to get the string form of the stored code
			' rather than the ICode itself.
			Return Getter("DonationRateStructure", True)
		End Get
		Set(ByVal Value As String)
			' Looks the text up in the List of the code object currently held and stores the
			' result through the typed property, so DonationRateStructure must already hold a code
			' object.
			Me.DonationRateStructure = Me.DonationRateStructure.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property DonationRateCode() As ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster.DonationRateCode
		Get
			Return Getter("DonationRateCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("DonationRateCode", Value)
		End Set
	End Property

	Public Property DonationRateCodeString() As String
		Get
			Return Getter("DonationRateCode", True)
		End Get
		Set(ByVal Value As String)
			' Same lookup as DonationRateStructureString, but against the list of the current
			' DonationRateCode.
			Me.DonationRateCode = Me.DonationRateCode.List(Value).ToCodeObject
		End Set
	End Property

#End Region

#Region "Descriptors"
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Visual Basic array bounds are inclusive, so List(17) holds 18 names at indexes 0 through
		' 17.
		Dim List(17) As String
		List(0) = "OrganizationId"
		List(1) = "OrganizationUnitId"
		List(2) = "Batch"
		List(3) = "FileId"
		List(4) = "FileName"
		List(5) = "CalculatedCount"
		List(6) = "BaseCalculatedAmount"
		List(7) = "ActualCalculatedAmount"
		List(8) = "PostedFlag"
		List(9) = "AddedBy"
		List(10) = "AddedOn"
		List(11) = "ChangedBy"
		List(12) = "ChangedOn"
		List(13) = "ConcurrencyId"
		List(14) = "DonationParentProduct"
		List(15) = "DonationProductCode"
		List(16) = "DonationRateStructure"
		List(17) = "DonationRateCode"

		Dim Attribs(0) As System.Attribute
		' This single attribute is the filter, so only properties marked bindable are asked for.
		Attribs(0) = New System.ComponentModel.BindableAttribute(True)

		' Maps the interface to its registered API type and asks the type cache for that type's
		' properties, using the bindable filter.
		Dim oPropertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)), Attribs)

		' Sort places the listed names first in the order given, for example OrganizationId, then
		' OrganizationUnitId, then Batch, and puts any other returned descriptors alphabetically
		' after them.
		Return oPropertyDescriptorCollection.Sort(List)
	End Function

#End Region

End Class
End Namespace
