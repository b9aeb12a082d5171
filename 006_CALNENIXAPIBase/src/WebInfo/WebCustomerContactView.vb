Imports CALNENIX.API.Core
Imports System.Web
Namespace WebInfo
    ''' <summary>
	'''   <para>The Web Customer Contact View BO Class which will be derived from the Foundation or Framework layer of the main application.</para>
	''' </summary>
	<Serializable()> _
	Public Class WebCustomerContactView
	Inherits CALNENIX.API.Generated.WebInfo.WebCustomerContactView

		#Region " Public Methods and Properties "

		#Region " Constructor "

		''' <summary>
		''' VB does not inherit constructors, so every base constructor is repeated in this class.
		''' This one, with SerializationInfo and StreamingContext, is the constructor the runtime
		''' calls when deserializing.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
									   ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Creates a new instance of <see cref="WebCustomerContactView" />.
		''' </summary>
		''' <remarks>
		''' When the object is created, for its properties that maps to DB columns, the value will be set to a default. Decimal type
		''' maps to 0, DateTime maps to System.DateTime.MinValue, String maps to String.Empty, and GUID mapsType to Guid.Empty. BO 
		''' reference properties will be set to Nothing.</remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="WebCustomerContactView" />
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
		''' Creates a new instance from <see cref="WebCustomerContactView" />. 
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
		''' Creates a new instance of the <see cref="WebCustomerContactView" />
		''' </summary>
		''' <param name="Schema">The Schema the object will be derived from.</param>
		''' <remarks>
		''' When the object is created, with this Contructor, the object schema will be NOT be derived from a Business Object Collection
		''' which will be set to the CM schema, but NOT added to this collection.
		''' </remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

        ''' <summary>
        ''' True for any non-empty address, including one made only of spaces. Nothing and empty
        ''' strings both count as absent.
        ''' </summary>
        Public Overrides ReadOnly Property HasPrimaryEmail As Boolean
            Get
                Return (Not String.IsNullOrEmpty(Me.PrimaryEmailAddress))
            End Get
        End Property

        ''' <summary>
        ''' Uses the same rule as HasPrimaryEmail, applied to the primary fax address.
        ''' </summary>
        Public Overrides ReadOnly Property HasPrimaryFax As Boolean
            Get
                Return (Not String.IsNullOrEmpty(Me.PrimaryFaxAddress))
            End Get
        End Property

        ''' <summary>
        ''' Uses the same rule as HasPrimaryEmail, applied to the primary phone address.
        ''' </summary>
        Public Overrides ReadOnly Property HasPrimaryPhone As Boolean
            Get
                Return (Not String.IsNullOrEmpty(Me.PrimaryPhoneAddress))
            End Get
        End Property
#End Region

#End Region

	End Class
End Namespace
