' Represents one text-block control record of an abstract call submission type as a bindable
' business object whose values are kept by the base BusinessObject and read and written by name
' through its Getter and Setter. Each code-valued column is held as an ICode and has a companion
' String property that reads the same column with an extra flag and writes by looking the string
' up in the current code's list. Audit and concurrency columns have no setter here, so their
' values come only from the state the object is built with. The shared PropertyDescriptors
' function gives binding code the interface's bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace AbstractInfo

	''' <summary>
	''' Serializable lets instances be copied through runtime serialization, and the Description
	''' text is what designers and property grids show for the type.
	''' </summary>
	<Serializable, Description("Abstract Call Submission Type Text Block Control")>
	Public Class AbstractCallSubmissionTypeTextBlockControl
		Inherits BusinessObject
		Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl

#Region "Create BusinessObject"
		''' <summary>
		''' The constructors only forward to the matching base constructor; no field of this class
		''' is set in any of them.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object joins the container without a backing row,
		''' unlike the overload that takes one.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with no container or row.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Has the signature that runtime serialization calls when rebuilding a serialized
		''' instance, so it must stay for the Serializable attribute to work.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Properties"
		''' <summary>
		''' Reports the collection type that holds objects of this class, for the base class to use.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(AbstractCallSubmissionTypeTextBlockControls)
			End Get
		End Property

		<Bindable(True)>
		Public Overridable Property AbstractCallSubmissionTypeTextBlockControlId As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AbstractCallSubmissionTypeTextBlockControlId
			Get
				' The string literal passed to Getter and Setter is the storage key, not the
				' property name, so renaming a property does not rename its key.
				Return Getter("AbstractCallSubmissionTypeTextBlockControlId")
			End Get
			Set(ByVal value As Long)
				Setter("AbstractCallSubmissionTypeTextBlockControlId", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property OrganizationId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
			Set(ByVal value As String)
				Setter("OrganizationId", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(ByVal value As String)
				Setter("OrganizationUnitId", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property AbstractCallCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AbstractCallCode
			Get
				Return Getter("AbstractCallCode")
			End Get
			Set(ByVal value As String)
				Setter("AbstractCallCode", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property SubmissionTypeCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.SubmissionTypeCode
			Get
				Return Getter("SubmissionTypeCode")
			End Get
			Set(ByVal value As String)
				Setter("SubmissionTypeCode", value)
			End Set
		End Property

		''' <summary>
		''' Code columns are stored as ICode objects and set through the same Setter path as plain
		''' values.
		''' </summary>
		<Bindable(True)>
		Public Overridable Property BlockTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.BlockTypeCode
			Get
				Return Getter("BlockTypeCode")
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				Setter("BlockTypeCode", value)
			End Set
		End Property
		'**Companion Code Property
		Public Property BlockTypeCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.BlockTypeCodeString
			Get
				' Reads the same BlockTypeCode key as the ICode property but passes True to the
				' base Getter, which yields the string form.
				Return Getter("BlockTypeCode", True)
			End Get
			Set(value As String)
				' Converts text back to a code by searching the list reached through the current
				' BlockTypeCode, so a code object must already be present, and the result goes
				' through the ICode property's Setter.
				Me.BlockTypeCode = Me.BlockTypeCode.List(value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Stored as given; no check on range or uniqueness is made here.
		''' </summary>
		<Bindable(True)>
		Public Overridable Property BlockSequence As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.BlockSequence
			Get
				Return Getter("BlockSequence")
			End Get
			Set(ByVal value As Integer)
				Setter("BlockSequence", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property Heading As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.Heading
			Get
				Return Getter("Heading")
			End Get
			Set(ByVal value As String)
				Setter("Heading", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property VisibilityCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.VisibilityCode
			Get
				Return Getter("VisibilityCode")
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				Setter("VisibilityCode", value)
			End Set
		End Property
		'**Companion Code Property
		Public Property VisibilityCodeString As String
			Get
				' Unlike BlockTypeCodeString, this companion implements no interface member, so it
				' is reached only through the class type.
				Return Getter("VisibilityCode", True)
			End Get
			Set(value As String)
				' Same lookup as the other companions: the string is matched in the list of the
				' VisibilityCode already held.
				Me.VisibilityCode = Me.VisibilityCode.List(value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' No range check is made, so any Long, including zero or a negative value, is stored as
		''' given.
		''' </summary>
		<Bindable(True)>
		Public Overridable Property MaxWordCount As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.MaxWordCount
			Get
				Return Getter("MaxWordCount")
			End Get
			Set(ByVal value As Long)
				Setter("MaxWordCount", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property TransferToProductDescriptionFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.TransferToProductDescriptionFlag
			Get
				Return Getter("TransferToProductDescriptionFlag")
			End Get
			Set(ByVal value As Boolean)
				Setter("TransferToProductDescriptionFlag", value)
			End Set
		End Property

		''' <summary>
		''' AddedOn, AddedBy, ChangedOn and ChangedBy have getters only, so code using this class
		''' cannot set them.
		''' </summary>
		<Bindable(True)>
		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		<Bindable(True)>
		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		<Bindable(True)>
		Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		<Bindable(True)>
		Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		''' <summary>
		''' Read-only here as well; the value is only read from the base store by its key.
		''' </summary>
		<Bindable(True)>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.ConcurrencyId
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property

		<Bindable(True)>
		Public Overridable Property InstructionCaptionText As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.InstructionCaptionText
			Get
				Return Getter("InstructionCaptionText")
			End Get
			Set(ByVal value As String)
				Setter("InstructionCaptionText", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property InstructionText As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.InstructionText
			Get
				Return Getter("InstructionText")
			End Get
			Set(ByVal value As String)
				Setter("InstructionText", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property AnswerTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AnswerTypeCode
			Get
				Return Getter("AnswerTypeCode")
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				Setter("AnswerTypeCode", value)
			End Set
		End Property
		'**Companion Code Property
		Public Property AnswerTypeCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AnswerTypeCodeString
			Get
				Return Getter("AnswerTypeCode", True)
			End Get
			Set(value As String)
				Me.AnswerTypeCode = Me.AnswerTypeCode.List(value).ToCodeObject
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property AnswerRequiredFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AnswerRequiredFlag
			Get
				Return Getter("AnswerRequiredFlag")
			End Get
			Set(ByVal value As Boolean)
				Setter("AnswerRequiredFlag", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property AllowCommentsFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AllowCommentsFlag
			Get
				Return Getter("AllowCommentsFlag")
			End Get
			Set(ByVal value As Boolean)
				Setter("AllowCommentsFlag", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.ActiveFlag
			Get
				Return Getter("ActiveFlag")
			End Get
			Set(ByVal value As Boolean)
				Setter("ActiveFlag", value)
			End Set
		End Property

		''' <summary>
		''' Like MaxWordCount, any Long is accepted without checking.
		''' </summary>
		<Bindable(True)>
		Public Overridable Property MaxCharacterCount As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.MaxCharacterCount
			Get
				Return Getter("MaxCharacterCount")
			End Get
			Set(ByVal value As Long)
				Setter("MaxCharacterCount", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property TextBlockAnswerCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.TextBlockAnswerCode
			Get
				Return Getter("TextBlockAnswerCode")
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				Setter("TextBlockAnswerCode", value)
			End Set
		End Property
		'**Companion Code Property
		Public Property TextBlockAnswerCodeString As String
			Get
				' Implements no interface member, so callers holding only the interface cannot
				' reach this string form.
				Return Getter("TextBlockAnswerCode", True)
			End Get
			Set(value As String)
				Me.TextBlockAnswerCode = Me.TextBlockAnswerCode.List(value).ToCodeObject
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property AllowMultipleAnswerFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AllowMultipleAnswerFlag
			Get
				Return Getter("AllowMultipleAnswerFlag")
			End Get
			Set(ByVal value As Boolean)
				Setter("AllowMultipleAnswerFlag", value)
			End Set
		End Property

		<Bindable(True)>
		Public Overridable Property DefaultTextBlockAnswerCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.DefaultTextBlockAnswerCode
			Get
				Return Getter("DefaultTextBlockAnswerCode")
			End Get
			Set(ByVal value As CALNENIX.API.Core.ICode)
				Setter("DefaultTextBlockAnswerCode", value)
			End Set
		End Property
		'**Companion Code Property
		Public Property DefaultTextBlockAnswerCodeString As String
			Get
				' Also implements no interface member; the setter below needs a
				' DefaultTextBlockAnswerCode object already present to reach its list.
				Return Getter("DefaultTextBlockAnswerCode", True)
			End Get
			Set(value As String)
				Me.DefaultTextBlockAnswerCode = Me.DefaultTextBlockAnswerCode.List(value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Returns whatever the base store holds under this key; there is no setter, so the parent
		''' submission type cannot be replaced through this property.
		''' </summary>
		<Bindable(True)>
		Public Overridable ReadOnly Property AbstractCallSubmissionTypeInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl.AbstractCallSubmissionTypeInfo
			Get
				Return Getter("AbstractCallSubmissionTypeInfo")
			End Get
		End Property

#End Region

#Region "Property Metadata"

		''' <summary>
		''' Shadows hides the base class's shared function of the same name, so this ordering
		''' applies only when the call is made through this class.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim props As System.ComponentModel.PropertyDescriptorCollection
			Dim attrs() As System.Attribute
			' VB array bounds are inclusive, so sort(25) holds 26 names: each Bindable property
			' except AbstractCallSubmissionTypeInfo. A new bindable property needs a larger bound
			' and its name added here to get a fixed position.
			Dim sort(25) As String

			' One slot is enough because the filter has a single attribute.
			ReDim attrs(0)

			sort(0) = "AbstractCallSubmissionTypeTextBlockControlId"
			sort(1) = "OrganizationId"
			sort(2) = "OrganizationUnitId"
			sort(3) = "AbstractCallCode"
			sort(4) = "SubmissionTypeCode"
			sort(5) = "BlockTypeCode"
			sort(6) = "BlockSequence"
			sort(7) = "Heading"
			sort(8) = "VisibilityCode"
			sort(9) = "MaxWordCount"
			sort(10) = "TransferToProductDescriptionFlag"
			sort(11) = "AddedOn"
			sort(12) = "AddedBy"
			sort(13) = "ChangedOn"
			sort(14) = "ChangedBy"
			sort(15) = "ConcurrencyId"
			sort(16) = "InstructionCaptionText"
			sort(17) = "InstructionText"
			sort(18) = "AnswerTypeCode"
			sort(19) = "AnswerRequiredFlag"
			sort(20) = "AllowCommentsFlag"
			sort(21) = "ActiveFlag"
			sort(22) = "MaxCharacterCount"
			sort(23) = "TextBlockAnswerCode"
			sort(24) = "AllowMultipleAnswerFlag"
			sort(25) = "DefaultTextBlockAnswerCode"
			' The filter asks for properties marked Bindable(True), the attribute placed on each
			' bound property above.
			attrs(0) = New BindableAttribute(True)
			' Looks up the concrete API type registered for the interface and gets that type's
			' properties matching the filter from the type cache.
			props = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)), attrs)
			' PropertyDescriptorCollection.Sort returns a new collection with the named properties
			' first in array order and any others after them in name order. For example,
			' AbstractCallSubmissionTypeInfo is not in the array, so it follows all 26 listed
			' names.
			Return props.Sort(sort)
		End Function

#End Region

	End Class

End Namespace
