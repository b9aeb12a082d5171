#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MembershipInfo

#End Region ' Imports

Namespace MembershipInfo


	''' -----------------------------------------------------------------------------
	''' Project	 : MembershipInfo
	''' Class	 : MembershipProductPostalLink
	'''
    ''' <generated/>
	<Serializable(), _
	Description("Membership Product Postal Link")> _
	Public Class MembershipProductPostalLink
		Inherits BusinessObject
        Implements IMembershipProductPostalLink

#Region " Shared "
#End Region ' Shared

#Region " Constructors "

        ''' -----------------------------------------------------------------------------
		''' <summary>
		''' Constructor
		''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New()

            MyBase.New()

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Container As IBusinessObjectCollection)

            ' Created with no data row, so the object is not filled from the database.
            MyBase.New(Container, Nothing)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks>
        ''' Creates a new object.
        '''	Do not use this constructor directly.  Use the Factory.
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region ' Constructors

#Region " Metadata "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Get the type of the object which is the collection object to this object.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Ties each item to its collection class.
                Return GetType(MembershipProductPostalLinks)
            End Get
        End Property

#End Region ' Metadata

#Region " Properties "


        ''' -----------------------------------------------------------------------------
		''' <summary>
        ''' Gets or sets the MembershipProductPostalLinkId
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
        Public Overridable Property MembershipProductPostalLinkId As Long Implements IMembershipProductPostalLink.MembershipProductPostalLinkId
			Get
                ' CType of Nothing to Long yields 0, so an unset ID reads as 0.
                Return CType(Me.Getter("MembershipProductPostalLinkId"), Long)
			End Get
			Set
                Me.Setter("MembershipProductPostalLinkId", Value)
			End Set
        End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the ProductId
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Property ProductId As Long Implements IMembershipProductPostalLink.ProductId
			Get
				Return CType(Me.Getter("ProductId"), Long)
			End Get
			Set
				Me.Setter("ProductId", Value)
			End Set
        End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the PostalCodeFrom
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Property PostalCodeFrom As String Implements IMembershipProductPostalLink.PostalCodeFrom
			Get
				Return CType(Me.Getter("PostalCodeFrom"), String)
			End Get
			Set
				Me.Setter("PostalCodeFrom", Value)
			End Set
		End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the PostalCodeTo
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Property PostalCodeTo As String Implements IMembershipProductPostalLink.PostalCodeTo
			Get
				Return CType(Me.Getter("PostalCodeTo"), String)
			End Get
			Set
				Me.Setter("PostalCodeTo", Value)
			End Set
		End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets the AddedBy
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
        Public Overridable ReadOnly Property AddedBy As String Implements IMembershipProductPostalLink.AddedBy
            Get
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gets the AddedOn
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Overridable ReadOnly Property AddedOn As Date Implements IMembershipProductPostalLink.AddedOn
            Get
                ' CType of Nothing to Date yields Date's default value, not an error.
                Return CType(Me.Getter("AddedOn"), Date)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gets the ChangedBy
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Overridable ReadOnly Property ChangedBy As String Implements IMembershipProductPostalLink.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gets the ChangedOn
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Overridable ReadOnly Property ChangedOn As Date Implements IMembershipProductPostalLink.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gets the ConcurrencyId
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMembershipProductPostalLink.ConcurrencyId
            Get
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the State
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Property State As CALNENIX.API.Core.ICode Implements IMembershipProductPostalLink.State
			Get
				Return DirectCast(Me.Getter("State"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Me.Setter("State", Value)
			End Set
		End Property
		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the State as a string.
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Property StateString As String Implements IMembershipProductPostalLink.StateString
			Get
				' Reads the State value in its text form rather than as an ICode object.
				Return CType(Me.Getter("State", True), String)
			End Get
			Set
				' Looks up Value in the code list held by the current State object. State must
				' already hold a code object for List to be reached.
				Me.State = Me.State.List(Value).ToCodeObject
			End Set
		End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the CountryCode
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable Property CountryCode As CALNENIX.API.Core.ICode Implements IMembershipProductPostalLink.CountryCode
			Get
				Return DirectCast(Me.Getter("CountryCode"), CALNENIX.API.Core.ICode)
			End Get
			Set
				Me.Setter("CountryCode", Value)
			End Set
		End Property
		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets or sets the Country as a string.
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Property CountryCodeString As String Implements IMembershipProductPostalLink.CountryCodeString
			Get
				Return CType(Me.Getter("CountryCode", True), String)
			End Get
			Set
				' As with StateString, the current CountryCode must hold a code object, and Value
				' is looked up in its list.
				Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject
			End Set
		End Property

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Gets the Product object
		''' </summary>
		''' <remarks>
		''' </remarks>
		''' <generated/>
		''' -----------------------------------------------------------------------------
		Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements IMembershipProductPostalLink.Product
			Get
				' Read-only. The product comes from the ProductId relationship in the schema and
				' may be Nothing when no product matches.
				Return DirectCast(Me.Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
			End Get
		End Property

#End Region ' Properties

#Region " Property Descriptors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Get a collection of property descriptors.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' <generated/>
        ''' -----------------------------------------------------------------------------
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' In VB, an upper bound of 10 gives 11 slots, 0 to 10, one for each name below. Adding
            ' a property means raising the bound as well.
            Dim properties(10) As String
            Dim attributes(0) As Attribute

            properties(0) = "MembershipProductPostalLinkId"
            properties(1) = "ProductId"
            properties(2) = "PostalCodeFrom"
            properties(3) = "PostalCodeTo"
            properties(4) = "AddedBy"
            properties(5) = "AddedOn"
            properties(6) = "ChangedBy"
            properties(7) = "ChangedOn"
            properties(8) = "ConcurrencyId"
            properties(9) = "State"
            properties(10) = "CountryCode"

            ' Only properties marked Bindable(True) are returned.
            attributes(0) = New BindableAttribute(True)

            Dim result As PropertyDescriptorCollection = _
                [Global].App.TypeCache.GetProperties( _
                    [Global].App.GetAPITypeForInterface( _
                        GetType(IMembershipProductPostalLink)), attributes)

            ' The listed names come first, in this order. Any other returned properties follow in
            ' the collection's default order, which is usually alphabetical.
            Return result.Sort(properties)

        End Function

#End Region ' Property Descriptors

    End Class

End Namespace
