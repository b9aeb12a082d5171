Option Strict On
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core.Validation

Imports CALNENIX.API.Generated.PersonaSecurityInfo

Namespace PersonaSecurityInfo


	''' <summary>
	''' PersonaSecurityUserFavoriteApplication session object
	''' </summary>
	<Serializable()> Public Class PersonaSecurityUserFavoriteApplication
		Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityUserFavoriteApplication

#Region "Constructors"
		' Serialization Constructor
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub	'New

		''' <summary>
		''' Create (New...)
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub	'New

		''' <summary>
		''' Find -- by property list, New by value, New w/initial property values
		''' </summary>
		''' <param name="Container"></param>
		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
			MyBase.New(Container)

		End Sub	'New

		''' <summary>
		''' FillFromDatarow - instantiates from a database table, view, etc. row
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub	'New

		''' <summary>
		''' Find -- by provided column-value pairs
		''' </summary>
		''' <param name="Schema"></param>
		Public Sub New(ByVal Schema As API.Core.ISchema)
			MyBase.New(Schema)
		End Sub	'New

#End Region

#Region "Schema..."
#Region "Constants..."


#End Region

#Region "Properties..."
#Region "Defined"
#Region "A, B, C..."
#End Region
#Region "D, E, F..."
#End Region
#Region "G, H, I, J, K..."
#End Region
#Region "L, M, N..."
#End Region
#Region "O, P, Q, R..."
#End Region
#Region "S, T, U..."
#End Region
#Region "V, W, X, Y, Z"
#End Region
#End Region


#End Region

#End Region

#Region "Relationships..."
#Region "Parent..."
#End Region
#Region "Children..."
#End Region
#End Region

#Region "Methods..."
		''' <summary>
		''' SetDefaults - instantiate default values for a new object before attributes are provided.
		''' </summary>
		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()

			' New favourites default to the signed-in user from the application context, before
			' the display order is worked out.
			Me.UserId = Global.App.Context.UserId
			' Puts the new favourite after the highest display order already in the same
			' container.
			Me.DisplayOrder = GetNextDisplayOrder()
		End Sub	'SetDefaults

		''' <summary>
		''' Returns one more than the largest DisplayOrder in the container, or 1 when nothing else
		''' is there. For example, existing orders 3 and 1 plus this new item give 4.
		''' </summary>
		Private Function GetNextDisplayOrder() As Integer
			Dim oSortedList As List(Of API.Core.IBusinessObject) = Me.Container.GetSortedList("DisplayOrder", System.ComponentModel.ListSortDirection.Descending)

			' Sorted descending, so item 0 holds the largest order. Count > 1 and the key
			' comparison keep this object from counting its own value; a lone entry gets 1.
			If Not oSortedList Is Nothing AndAlso oSortedList.Count > 1 AndAlso Not Common.Utilities.StringsEqual(oSortedList(0).UniqueKey, Me.UniqueKey) Then
				Return DirectCast(oSortedList(0), API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication).DisplayOrder + 1
			Else
				Return 1
			End If
		End Function
#End Region

		Public Overrides Property Command() As String
			Get
				Return MyBase.Command
			End Get
			Set(ByVal value As String)
				MyBase.Command = value
				' Any assignment sets the refresh flag, even one with the same value.
				_RefreshCommandName = True
			End Set
		End Property

		Private _CommandName As String = String.Empty
		Private _CommandType As String = String.Empty
		Private _CommandScheme As String = String.Empty
		Private _RefreshCommandName As Boolean = True

	End Class	'PersonaSecurityUserFavoriteApplication

End Namespace
