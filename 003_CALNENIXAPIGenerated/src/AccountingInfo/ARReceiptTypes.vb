' Provides a typed collection of accounts-receivable receipt type objects on top of
' BusinessObjectCollection, whose storage, filtering and loading it reuses. InitializeClass
' records the collection name and namespace, then asks Global.App to map the list and item
' interfaces to concrete types. The typed members cast between IARReceiptType and IBusinessObject
' and hand the work to the base class. Fill loads rows through the shared Filter, and the
' credit-card interface field is exposed read-only.
Option Strict On
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Namespace AccountingInfo
''' <summary>
''' A collection of AR Receipt Type objects
''' </summary>
<Serializable(), Global.System.ComponentModel.ListBindable(true), Global.System.ComponentModel.Bindable(true), Global.System.ComponentModel.Description("A collection of AR Receipt Type objects")> _
Partial Public Class ARReceiptTypes
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.AccountingInfo.IARReceiptTypes

	''' <summary>
	''' Friend, so only code in this assembly can set it; the CCProcessingInterface property returns
	''' Nothing until that happens.
	''' </summary>
	Friend _CCProcessingInterface As CALNENIX.API.Core.ICCProcessingInterface

#Region "    class initialization"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(OrgId as string, OrgUnitId as string)
		MyBase.new(OrgId, OrgUnitId)
	End Sub
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	Protected Overrides Sub InitializeClass()
		' Only fills in a default when no name was given, so a name passed to the named
		' constructor is kept.
		If Name.Length = 0 Then Name = "ARReceiptTypes"
		CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AccountingInfo
		_ListInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptTypes)
		' The concrete list and item types come from the interface mapping at runtime, not from a
		' fixed class reference.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptType)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub
#End Region

#Region "    Collection interface"
	Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceiptType Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.Item
		Get
			' Out-of-range indexes return Nothing instead of throwing; with three items, index 3
			' or -1 both yield Nothing.
			If nIndex >=0 And nIndex < Me.Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARReceiptType)
			Else
				Return Nothing
			End If
		End Get
	End Property
	Public Overridable Overloads Sub Fill(OrganizationId As String,OrganizationUnitId As String,ReceiptTypeCode As String) Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.Fill
		' Clears earlier criteria first so a previous Fill cannot narrow this query; the
		' parameterless Fill then loads using all three values.
		Filter.Reset()
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
		Fill()
	End Sub
	''' <summary>
	''' Add a object to the collection
	''' </summary>
	''' <param name="Item">The ARReceiptType to add</param>
	Public Function Add(Item As CALNENIX.API.AccountingInfo.IARReceiptType) As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.Add
		MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
		' Returns the position of the appended item as Count - 1, so adding to a collection of
		' three returns 3.
		Return Count - 1
	End Function

	''' <summary>
	''' Adds a new, empty ARReceiptType to the collection.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.AccountingInfo.IARReceiptType Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.AddNew
		return CType(MyBase.AddNew(),CALNENIX.API.AccountingInfo.IARReceiptType)
	End Function

	''' <summary>
	''' Return a new, empty ARReceiptType. 
	''' </summary>
	''' <remarks>Does not insert new row into collection.</remarks>
	Public Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceiptType Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.CreateNew
		Dim obj As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
		' Marks the object as new, but it is not placed in the collection; the caller must pass it
		' to Add to include it.
		obj.IsNewObjectFlag = True
		return CType(obj,CALNENIX.API.AccountingInfo.IARReceiptType)
	End Function

	''' <summary>
	''' Removes a ARReceiptType object from the collection.
	''' </summary>
	''' <param name="Item">The ARReceiptType object to remove.</param>
	Public Shadows Sub Remove(Item As CALNENIX.API.AccountingInfo.IARReceiptType) Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.Remove
		MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub

#Region "   Transient Properties"
	''' <summary>
	'''  This transient property provides access to the  interface.
	''' </summary>
	Public Overridable ReadOnly Property CCProcessingInterface as CALNENIX.API.Core.ICCProcessingInterface Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.CCProcessingInterface
		Get
			Return _CCProcessingInterface
		End Get
	End Property
#End Region

#End Region

	Public Overridable Function GetValidReceiptTypesForCreditCard(CreditCardNumber As string) As String() Implements CALNENIX.API.AccountingInfo.IARReceiptTypes.GetValidReceiptTypesForCreditCard
		 ' Always throws here; the method is Overridable so a derived class can supply the lookup.
		 Throw New NotImplementedException(" GetValidReceiptTypesForCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

End Class

End Namespace
