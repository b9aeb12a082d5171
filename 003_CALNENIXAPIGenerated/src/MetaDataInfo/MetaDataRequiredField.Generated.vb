' Represents one required-field metadata entry as a business object whose values are all read and
' written by field name through the inherited Getter and Setter. Four text properties and four
' Boolean flags are editable. Five audit and concurrency values are read-only. ContainerType ties
' each entry to the MetaDataRequiredFields collection type. The shared PropertyDescriptors method
' builds the bindable property list in a fixed order.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
	<Serializable(),
		Description("Meta Data Required Field")>
	Public Class MetaDataRequiredField
		Inherits BusinessObject
		Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField

		Public Sub New()

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Chains to the container-and-row constructor with a Nothing row, so the base class
			' receives the container without any DataRow.
			Me.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)

		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)

		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Reports the collection type that holds objects of this kind, so the base class can tell
		''' which collection class these entries belong to.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(MetaDataRequiredFields)
			End Get
		End Property

		Public Overridable Property [Application]() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.Application
			Get
				' Reads the value through the base Getter by property name; the name string must
				' match the name used in the matching Setter call.
				Return CType(Getter("Application"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Application", Value)
			End Set
		End Property

		Public Overridable Property SectionName() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.SectionName
			Get
				Return CType(Getter("SectionName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("SectionName", Value)
			End Set
		End Property

		Public Overridable Property ControlName() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.ControlName
			Get
				Return CType(Getter("ControlName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ControlName", Value)
			End Set
		End Property

		Public Overridable Property AssocLabelName() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.AssocLabelName
			Get
				Return CType(Getter("AssocLabelName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("AssocLabelName", Value)
			End Set
		End Property

		Public Overridable Property RequiredForAddFlag() As Boolean Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.RequiredForAddFlag
			Get
				' Under Option Strict the Getter result is converted with CType, so a Nothing
				' result becomes False instead of raising an error.
				Return CType(Getter("RequiredForAddFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("RequiredForAddFlag", Value)
			End Set
		End Property

		Public Overridable Property RequiredForEditFlag() As Boolean Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.RequiredForEditFlag
			Get
				Return CType(Getter("RequiredForEditFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("RequiredForEditFlag", Value)
			End Set
		End Property

		Public Overridable Property LockedForAddFlag() As Boolean Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.LockedForAddFlag
			Get
				Return CType(Getter("LockedForAddFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("LockedForAddFlag", Value)
			End Set
		End Property

		Public Overridable Property LockedForEditFlag() As Boolean Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredField.LockedForEditFlag
			Get
				Return CType(Getter("LockedForEditFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("LockedForEditFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency properties have no setter, so callers can read these values
		''' but cannot assign them through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date
			Get
				' CType turns a Nothing result into the default Date value, not into a missing
				' date.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			' An array with upper bound 12 holds 13 names, one for each public property, and this
			' list sets the order of the returned descriptors.
			Dim Properties() As String = New String(12) {"Application", "SectionName", "ControlName", "AssocLabelName", "RequiredForAddFlag", "RequiredForEditFlag", "LockedForAddFlag", "LockedForEditFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			Dim Attributes(0) As Attribute
			Attributes(0) = New BindableAttribute(True)
			' Passes a single Bindable(True) attribute as the filter, and resolves the concrete
			' type through the interface instead of using this class directly.
			Dim _PropertyDescriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)), Attributes)
			' Sorting by the name array places Application first and ConcurrencyId last.
			Return _PropertyDescriptors.Sort(Properties)
		End Function

	End Class

End Namespace
