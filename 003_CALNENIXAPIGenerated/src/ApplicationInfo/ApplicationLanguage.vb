' Exposes one application language record as a typed business object whose properties all read and
' write through the base class's name-keyed Getter and Setter rather than private fields.
' ApplicationLanguages is declared as its container. The constructors either start empty, attach
' to a container with or without a DataRow, build from a schema, or restore from serialization.
' The shared PropertyDescriptors function supplies the bindable properties in a fixed order for
' data binding.
#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.SecurityInfo

#End Region

Namespace ApplicationInfo
	<DescriptionAttribute("Application Language")>
	<Serializable()>
	Public Class ApplicationLanguage
	 Inherits BusinessObject
	 Implements IApplicationLanguage

#Region " Type Based Declarations "

		''' <summary>
		''' Reports ApplicationLanguages as the collection type that this object belongs in.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(ApplicationLanguages)
			End Get
		End Property

#End Region

#Region " Foreign Properties "

		''' <summary>
		''' Each key string passed to Getter and Setter must match the property's registered name
		''' exactly, and the compiler does not check it.
		''' </summary>
		Public Overridable Property Language() As System.String Implements IApplicationLanguage.Language
			Get
				Return CStr(Me.Getter("Language"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("Language", Value)
			End Set
		End Property

		Public Overridable Property LanguageName() As System.String Implements IApplicationLanguage.LanguageName
			Get
				Return CStr(Me.Getter("LanguageName"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("LanguageName", Value)
			End Set
		End Property

		''' <summary>
		''' CBool turns a Nothing value into False, so an unset flag reads as inactive.
		''' </summary>
		Public Overridable Property ActiveFlag() As System.Boolean Implements IApplicationLanguage.ActiveFlag
			Get
				Return CBool(Me.Getter("ActiveFlag"))
			End Get
			Set(ByVal Value As System.Boolean)
				Me.Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency values have getters only, so callers cannot set them through
		''' this type. When the stored value is Nothing, CStr gives Nothing, CDate gives the default
		''' date and CLng gives 0.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As System.String Implements IApplicationLanguage.AddedBy
			Get
				Return CStr(Me.Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IApplicationLanguage.AddedOn
			Get
				Return CDate(Me.Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As System.String Implements IApplicationLanguage.ChangedBy
			Get
				Return CStr(Me.Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IApplicationLanguage.ChangedOn
			Get
				Return CDate(Me.Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements IApplicationLanguage.ConcurrencyId
			Get
				Return CLng(Me.Getter("ConcurrencyId"))
			End Get
		End Property

#End Region

#Region " Foreign Child BOC Properties "

		''' <summary>
		''' Child collections come through the same Getter and are cast to their interfaces. A
		''' Nothing result stays Nothing.
		''' </summary>
		Public Overridable ReadOnly Property CaptionTranslations() As IApplicationCaptionTranslations Implements IApplicationLanguage.CaptionTranslations
			Get
				Return CType(Me.Getter("CaptionTranslations"), IApplicationCaptionTranslations)
			End Get
		End Property

		Public Overridable ReadOnly Property MessageTextList() As IApplicationMessageTextList Implements IApplicationLanguage.MessageTextList
			Get
				Return CType(Me.Getter("MessageTextList"), IApplicationMessageTextList)
			End Get
		End Property

		Public Overridable ReadOnly Property QuickHelpList() As IApplicationQuickHelpList Implements IApplicationLanguage.QuickHelpList
			Get
				Return CType(Me.Getter("QuickHelpList"), IApplicationQuickHelpList)
			End Get
		End Property

		Public Overridable ReadOnly Property SecurityUsers() As ISecurityUsers Implements IApplicationLanguage.SecurityUsers
			Get
				Return CType(Me.Getter("SecurityUsers"), ISecurityUsers)
			End Get
		End Property

#End Region

#Region " Constructors and Dispose "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passing Nothing as the row attaches the object to its container without any backing
			' data row.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region

#Region " PropertyDescriptors "

		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim Attributes(0) As Attribute
			Attributes(0) = New BindableAttribute(True)
			' Names the bindable value properties in display order. The child collection
			' properties are not in this list.
			Dim PropertyInfoArray() As String = New String() {"Language", "LanguageName", "ActiveFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			Dim Descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationLanguage)), Attributes)
			' Sort places the listed names first, in this order, and puts any other bindable
			' descriptors after them alphabetically.
			Return Descriptors.Sort(PropertyInfoArray)
		End Function

#End Region

	End Class
End Namespace
