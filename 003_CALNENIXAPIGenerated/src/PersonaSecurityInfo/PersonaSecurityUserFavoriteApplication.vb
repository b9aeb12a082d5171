' Represents one application a user has marked as a favorite, as a data-bound business object.
' Each data property reads and writes a value kept by BusinessObject under a string key through
' Getter and Setter. The audit and concurrency properties have no setters. The three command
' properties return Friend fields that start as empty strings. ContainerType ties each item to the
' PersonaSecurityUserFavoriteApplications collection, and the shared PropertyDescriptors function
' gives designers the bindable properties in a fixed order.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.PersonaSecurityInfo
Imports System.ComponentModel

Namespace PersonaSecurityInfo


	''' ------------------------------------------------------------------------------
	''' <summary>
	''' The Persona Security User Favorite Application object represents an Application that is marked as Favorite by a given user
	''' </summary>
	<Serializable(), Description("Persona Security User Favorite Application")> _
	Public Class PersonaSecurityUserFavoriteApplication
		Inherits BusinessObject
		Implements IPersonaSecurityUserFavoriteApplication

#Region "Constructors"
		''' <summary>
		''' Leaves all setup to BusinessObject, so the object starts with no container, row or
		''' schema.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor.
		''' </summary>
		''' <param name="Container">The collection to which the object will be added as an item.</param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Container As IBusinessObjectCollection)

			' The container is only passed to BusinessObject, which does any adding to the
			' collection.
			MyBase.New(Container)

		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor.
		''' </summary>
		''' <param name="Container">The collection to which the object will be added as an item.</param>
		''' <param name="Row">The Datarow from which to fill the object's properties.</param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' The row is handed to BusinessObject unchanged, and the base constructor fills the
			' property values from it.
			MyBase.New(Container, Row)
		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor.
		''' </summary>
		''' <param name="Schema">The schema from which to create this object.  Used when creating new objects</param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Schema As ISchema)
			' The schema reaches only the base constructor, which builds a new object from it.
			MyBase.New(Schema)
		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor.
		''' </summary>
		''' <param name="info">The serialization info</param>
		''' <param name="context">The streaming context</param>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' The runtime calls this constructor when it deserializes the object, and
			' BusinessObject restores the state from info.
			MyBase.New(info, context)
		End Sub

#End Region


#Region "Properties"

		''' ------------------------------------------------------------------------------
		''' <value>The type of the collection to which this object would belong.</value>
		''' <returns>The collection class type as a type</returns>
		''' <remarks>This is used in the object's XML serialization.</remarks>
		''' ------------------------------------------------------------------------------
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Names the plural collection type, so this must change if that collection class
				' is renamed.
				Return GetType(PersonaSecurityUserFavoriteApplications)
			End Get
		End Property


#End Region


#Region "Data"

        ''' <summary>
        ''' Every property marked Bindable(True) is collected by PropertyDescriptors, so removing
        ''' this attribute hides the property from designers.
        ''' </summary>
        <Bindable(True)>
		Public Overridable Property PersonaSecurityUserFavoriteApplicationId() As Long Implements IPersonaSecurityUserFavoriteApplication.PersonaSecurityUserFavoriteApplicationId
			Get
				' CLng turns Nothing into 0. Any value that cannot convert to a number raises
				' InvalidCastException.
				Return CLng(Me.Getter("PersonaSecurityUserFavoriteApplicationId"))
			End Get
			Set(ByVal Value As Long)
				' The key string must match the stored property name exactly. Renaming the
				' property without changing the string breaks the link to its value.
				Me.Setter("PersonaSecurityUserFavoriteApplicationId", Value)
			End Set
		End Property

        <Bindable(True)>
        Public Overridable Property OrganizationId() As String Implements IPersonaSecurityUserFavoriteApplication.OrganizationId
            Get
                Return CStr(Me.Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property OrganizationUnitId() As String Implements IPersonaSecurityUserFavoriteApplication.OrganizationUnitId
            Get
                Return CStr(Me.Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property UserId() As String Implements IPersonaSecurityUserFavoriteApplication.UserId
            Get
                Return CStr(Me.Getter("UserId"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("UserId", Value)
            End Set
        End Property

        <Bindable(True)>
		Public Overridable Property CategoryCode() As ICode Implements IPersonaSecurityUserFavoriteApplication.CategoryCode
			Get
				' CType returns Nothing unchanged, so a record without a category gives Nothing
				' here.
				Return CType(Me.Getter("CategoryCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Me.Setter("CategoryCode", Value)
			End Set
		End Property
        <Bindable(True)>
        Public Property CategoryCodeString As String Implements IPersonaSecurityUserFavoriteApplication.CategoryCodeString
			Get
				' Reads the same "CategoryCode" key as CategoryCode, but through the Getter
				' overload that takes an extra Boolean argument, then converts the result with
				' CStr.
				Return CStr(Me.Getter("CategoryCode", True))
			End Get
            Set(ByVal value As String)
                ' Calls List on the current CategoryCode, looks up value, converts the result with
                ' ToCodeObject and stores it through the CategoryCode setter. CategoryCode must
                ' therefore already hold an ICode before this runs.
                CategoryCode = CategoryCode.List(value).ToCodeObject
			End Set
		End Property

        <Bindable(True)>
        Public Overridable Property Caption() As String Implements IPersonaSecurityUserFavoriteApplication.Caption
            Get
                Return CStr(Me.Getter("Caption"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("Caption", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property Command() As String Implements IPersonaSecurityUserFavoriteApplication.Command
            Get
                Return CStr(Me.Getter("Command"))
            End Get
            Set(ByVal Value As String)
                Me.Setter("Command", Value)
            End Set
        End Property

        <Bindable(True)>
		Public Overridable Property DisplayOrder() As Integer Implements IPersonaSecurityUserFavoriteApplication.DisplayOrder
			Get
				' CInt gives 0 for Nothing. It rounds a fractional value to the nearest even
				' integer, so 2.5 becomes 2.
				Return CInt(Me.Getter("DisplayOrder"))
			End Get
			Set(ByVal Value As Integer)
				Me.Setter("DisplayOrder", Value)
			End Set
		End Property

        <Bindable(True)>
        Public Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityUserFavoriteApplication.ActiveFlag
            Get
                ' CBool gives False for Nothing and True for any non-zero number.
                Return CBool(Me.Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("ActiveFlag", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityUserFavoriteApplication.AddedBy
			Get
				' There is no setter for this or the other audit fields, so their values can only
				' come from what BusinessObject loads.
				Return CStr(Me.Getter("AddedBy"))
			End Get
		End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityUserFavoriteApplication.AddedOn
			Get
				' CDate of Nothing gives Date.MinValue instead of raising an error.
				Return CDate(Me.Getter("AddedOn"))
			End Get
		End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityUserFavoriteApplication.ChangedBy
			Get
				Return CStr(Me.Getter("ChangedBy"))
			End Get
		End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityUserFavoriteApplication.ChangedOn
			Get
				Return CDate(Me.Getter("ChangedOn"))
			End Get
		End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityUserFavoriteApplication.ConcurrencyId
			Get
				' Only readable here, so code in this class can never change the concurrency
				' value.
				Return CLng(Me.Getter("ConcurrencyId"))
			End Get
		End Property


#End Region


#Region "Designer properties"
		''' <summary>
		''' Friend, so only code in the same assembly can assign it. It starts as an empty string
		''' and not Nothing.
		''' </summary>
		Friend _CommandName As String = String.Empty
		Public Overridable ReadOnly Property CommandName As String Implements IPersonaSecurityUserFavoriteApplication.CommandName
			Get
				Return _CommandName
			End Get
		End Property

		Friend _CommandType As String = String.Empty
		Public Overridable ReadOnly Property CommandType As String Implements IPersonaSecurityUserFavoriteApplication.CommandType
			Get
				Return _CommandType
			End Get
		End Property

		Friend _CommandScheme As String = String.Empty
		Public Overridable ReadOnly Property CommandScheme As String Implements IPersonaSecurityUserFavoriteApplication.CommandScheme
			Get
				Return _CommandScheme
			End Get
		End Property

#End Region

#Region "Designer PropertyDescriptors"

		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Atts(0) declares a one-element array, because the upper bound is 0.
			Dim Atts(0) As Attribute
			Atts(0) = New System.ComponentModel.BindableAttribute(True)

			' Resolves the type registered for the interface, so the descriptors describe that
			' type and not always this class. Only properties carrying BindableAttribute(True) are
			' kept, so CommandName, CommandType and CommandScheme are left out.
			Dim ReturnList As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityUserFavoriteApplication)), Atts)
			' Sort puts the listed names first, in this order, then sorts the rest by name.
			' CategoryCodeString is bindable but not listed, so for this class it comes after
			' ConcurrencyId.
			Return ReturnList.Sort(New String() {
				"PersonaSecurityUserFavoriteApplicationId",
                "OrganizationId",
                "OrganizationUnitId",
                "UserId",
				"CategoryCode",
				"Caption",
				"Command",
				"DisplayOrder",
                "ActiveFlag",
				"AddedBy",
				"AddedOn",
				"ChangedBy",
				"ChangedOn",
				"ConcurrencyId"
			})
		End Function

#End Region


	End Class

End Namespace
