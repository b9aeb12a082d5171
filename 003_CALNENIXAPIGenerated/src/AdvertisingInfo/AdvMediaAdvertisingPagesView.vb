Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.Exceptions

Namespace AdvertisingInfo
	''' <summary>
	''' This is a read-only row of the ADV_MEDIA_ADV_PAGES_VW view. Every property has only a
	''' getter, matching the ReadOnly access set in the list's schema.
	''' </summary>
	<Serializable>
	<Description("Adv Media Advertising Pages View")>
	Public class AdvMediaAdvertisingPagesView
		Inherits BusinessObject
		Implements CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView


		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema as ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info as System.Runtime.Serialization.SerializationInfo, ByVal context as System.Runtime.Serialization.StreamingContext)
			' Deserialization will call the appropriate members to fill the object
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Ties each view row to AdvMediaAdvertisingPagesViewList, whose schema defines
				' these fields.
				Return GetType(AdvMediaAdvertisingPagesViewList)   ' reference to the container (collection) for this item
			End Get
		End Property

		#Region "BusinessObject Property Definitions"

		''' <summary>
		''' This value property displays the organization ID.
		''' </summary>
		Public Overridable ReadOnly Property OrganizationId() As String
			Get
				Return Me.Getter(Of String)("OrganizationId")
			End Get
		End Property

		''' <summary>
		''' This value property displays the organization unit ID.
		''' </summary>
		Public Overridable ReadOnly Property OrganizationUnitId() As String
			Get
				Return Me.Getter(Of String)("OrganizationUnitId")
			End Get
		End Property

		''' <summary>
		''' This code property displays the Media code.
		''' </summary>
		Public Overridable ReadOnly Property MediaCode() As CALNENIX.API.Core.ICode 
			Get
				Return CType(Me.Getter("MediaCode"), CALNENIX.API.Core.ICode)
			End Get
		End Property

		Public ReadOnly Property MediaCodeString() As String
			Get
				' Reads the same MediaCode field as the code property above, returned as a String.
				Return Me.Getter(Of String)("MediaCode", True)
			End Get
	    End Property

		''' <summary>
		''' This value property displays the number of classified ad pages. 
		''' </summary>
		Public Overridable ReadOnly Property ClassifiedAdPages() As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView.ClassifiedAdPages
			Get
				Return Me.Getter(Of Decimal)("ClassifiedAdPages")
			End Get
		End Property

		''' <summary>
		''' This value property displays the number of display ad pages.
		''' </summary>
		Public Overridable ReadOnly Property DisplayAdPages() As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView.DisplayAdPages
			Get
				Return Me.Getter(Of Decimal)("DisplayAdPages")
			End Get
		End Property

		#End Region
		
		' return the property descriptors for this object
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' MemberNames(4) declares five slots, indices 0 to 4, one for each property. The names
			' must match the schema property names exactly.
			Dim MemberNames(4) as String
			Dim Attributes(0) As Attribute

			MemberNames(0) = "OrganizationId"
			MemberNames(1) = "OrganizationUnitId"
			MemberNames(2) = "MediaCode"
			MemberNames(3) = "ClassifiedAdPages"
			MemberNames(4) = "DisplayAdPages"

			Attributes(0) = New BindableAttribute(True)
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)), Attributes).Sort(MemberNames)
		End Function

	End Class
End Namespace
