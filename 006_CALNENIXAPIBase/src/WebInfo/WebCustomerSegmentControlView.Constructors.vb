Imports CALNENIX.API.Core
Imports System.Web
Namespace WebInfo
	''' <summary>
	'''   <para>The Web Customer Segment Control View BO Class which will be derived from the Foundation or Framework layer of the main application.</para>
	''' </summary>
	<Serializable()> _
	Public Class WebCustomerSegmentControlView
	Inherits CALNENIX.API.Generated.WebInfo.WebCustomerSegmentControlView

		#Region " Public Methods and Properties "

		#Region " Constructor "

		''' <summary>
		''' VB does not inherit constructors, so each base constructor is repeated here. This class
		''' adds nothing else to the generated view. This constructor is the one the runtime calls
		''' when deserializing.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
									   ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Creates a new instance of <see cref="WebCustomerSegmentControlView" />.
		''' </summary>
		''' <remarks>
		''' When the object is created, for its properties that maps to DB columns, the value will be set to a default. Decimal type
		''' maps to 0, DateTime maps to System.DateTime.MinValue, String maps to String.Empty, and GUID mapsType to Guid.Empty. BO 
		''' reference properties will be set to Nothing.</remarks>
		Public Sub New()
			' These constructors only pass their arguments to the base. Any change to the base
			' constructor signatures must be mirrored here.
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="WebCustomerSegmentControlView" />
		''' </summary>
		''' <param name="Container">The Container the created object will be added to and its schema derived from.</param>
		''' <remarks>
		''' When the object is created, for its properties that maps to DB columns, the value will be set to a default. Decimal type
		''' maps to 0, DateTime maps to System.DateTime.MinValue, String maps to String.Empty, and GUID mapsType to Guid.Empty. BO 
		''' reference properties will be set to Nothing.</remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Creates a new instance from <see cref="WebCustomerSegmentControlView" />. 
		''' </summary>
		''' <param name="Container">
		''' The Container the new instance will be added to and its Schema derived from.
		''' </param>
		''' <param name="Row">
		''' The Row the Business Object will be loaded from. The new instance will be its
		''' backward pointer to the Row that was passed in
		''' </param>
		''' <remarks>The Row must be from the same schema. If not, an exception will be thrown. When this constructor is used
		''' </remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="WebCustomerSegmentControlView" />
		''' </summary>
		''' <param name="Schema">The Schema the object will be derived from.</param>
		''' <remarks>
		''' When the object is created, with this Contructor, the object schema will be NOT be derived from a Business Object Collection
		''' which will be set to the CM schema, but NOT added to this collection.
		''' </remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		#End Region

		#End Region

	End Class
End Namespace
