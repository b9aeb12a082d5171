' Represents one row of FND_CUSTOMER_FUNDING_DISINTEREST as a business object. Every property
' reads and writes through the base class Getter and Setter, keyed by a property name that must
' match a Name in the schema built by FundRaisingCustomerFundingDisinterests.InitializeSchema.
' ContainerType points back to that collection class, which supplies the column mapping, key and
' value limits. The audit fields and the concurrency id have no setter here, so this class cannot
' change them. The shared PropertyDescriptors function gives data binding the interface properties
' in a fixed order.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

	''' <summary>
	''' A FundRaisingCustomerFundingDisinterest CALNENIX object
	''' </summary>
	<System.Serializable(), System.ComponentModel.Description("Fund Raising Customer Funding Disinterest")> _
    Public Class FundRaisingCustomerFundingDisinterest
        Inherits BusinessObject
        Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest

#Region " Constructors "

        ''' <summary>
        ''' The constructors only forward to BusinessObject. The Container overload passes Nothing
        ''' for the row. The SerializationInfo overload is the constructor .NET serialization calls
        ''' when it rebuilds an instance, as the Serializable attribute allows.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Properties "

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Ties this item to its collection type, whose InitializeSchema defines the
                ' columns behind each Getter and Setter key used below.
                Return GetType(FundRaisingCustomerFundingDisinterests)
            End Get
        End Property

        ''' <summary>
        ''' Get or Set the FundRaisingCustomerDisinterestId property
        ''' </summary>
        ''' <remarks>Fund Raising Customer Disinterest Id</remarks>
        Public Overridable Overloads Property FundRaisingCustomerDisinterestId() As Long _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.FundRaisingCustomerDisinterestId
            Get
                ' The key string must match the schema Name exactly so that it maps to
                ' FND_CUSTOMER_DISINTEREST_ID. The schema marks this value auto-numbered and
                ' limits it to 0 through 999999999.
                Return Getter("FundRaisingCustomerDisinterestId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingCustomerDisinterestId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Get or Set the MasterCustomerId property
        ''' </summary>
        ''' <remarks>Master Customer Id</remarks>
        Public Overridable Overloads Property MasterCustomerId() As String _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.MasterCustomerId
            Get
                ' The schema limits this value to the runtime CustomerIDLength and pads it with
                ' '0' right-justified.
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Get or Set the SubCustomerId property
        ''' </summary>
        ''' <remarks>Sub Customer Id</remarks>
        Public Overridable Overloads Property SubCustomerId() As Integer _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.SubCustomerId
            Get
                ' The schema bounds this value to -999 through 999.
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Get or Set the FundingDisinterestCode property
        ''' </summary>
        ''' <remarks>Funding Disinterest Code</remarks>
        Public Overridable Overloads Property FundingDisinterestCode() As ICode _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.FundingDisinterestCode
            Get
                ' Returns the code object stored under the FundingDisinterestCode key. The schema
                ' narrows it to codes whose Type parameter is FUNDING_DISINTEREST.
                Return Getter("FundingDisinterestCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("FundingDisinterestCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Get or Set the FundingDisinterestCode property as a String
        ''' </summary>
        Public Property FundingDisinterestCodeString() As String Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.FundingDisinterestCodeString
            Get
                ' Reads the same key as FundingDisinterestCode. The extra True argument asks
                ' Getter for the string form rather than the code object.
                Return Getter("FundingDisinterestCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up through the List of the current FundingDisinterestCode and
                ' converts the match to a code object. It then assigns that object through the
                ' typed property, so both properties share one stored value.
                FundingDisinterestCode = FundingDisinterestCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Get the AddedOn property
        ''' </summary>
        ''' <remarks>Added On</remarks>
        Public Overridable ReadOnly Property AddedOn() As Date _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.AddedOn
            Get
                ' AddedOn, AddedBy, ChangedOn and ChangedBy are read-only here; only the base
                ' class storage holds their values.
                Return Getter("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' Get the AddedBy property
        ''' </summary>
        ''' <remarks>Added By</remarks>
        Public Overridable ReadOnly Property AddedBy() As String _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' Get the ChangedOn property
        ''' </summary>
        ''' <remarks>Changed On</remarks>
        Public Overridable ReadOnly Property ChangedOn() As Date _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Get the ChangedBy property
        ''' </summary>
        ''' <remarks>Changed By</remarks>
        Public Overridable ReadOnly Property ChangedBy() As String _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' Get the ConcurrencyId property
        ''' </summary>
        ''' <remarks>Concurrency Id</remarks>
        Public Overridable ReadOnly Property ConcurrencyId() As Long _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.ConcurrencyId
            Get
                ' Read-only; the schema allows -999999999999 through 999999999999 for
                ' CONCURRENCY_ID.
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Get or Set the Comments property
        ''' </summary>
        ''' <remarks>Comments</remarks>
        Public Overridable Overloads Property Comments() As String _
                   Implements API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest.Comments
            Get
                ' Comments is the only stored property the schema leaves optional besides
                ' ChangedOn and ChangedBy; it allows up to 255 characters.
                Return Getter("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property


#End Region

#Region " Property Descriptors "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The Sort call below orders the returned descriptors by this list of persisted
            ' property names.
            Dim aPersistentProperties As String() = {"FundRaisingCustomerDisinterestId", "MasterCustomerId", "SubCustomerId", "FundingDisinterestCode", "AddedOn", "AddedBy", "ChangedOn" _
                                                      , "ChangedBy", "ConcurrencyId", "Comments"}
            ' Passed as the attribute filter for the type cache, so only descriptors matching
            ' Bindable(True) are requested.
            Dim aCustomAttributes As System.Attribute() = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}
            ' Descriptors come from the type App resolves for the item interface, not from GetType
            ' of this class, and are then sorted by aPersistentProperties.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)), aCustomAttributes).Sort(aPersistentProperties)
        End Function


#End Region

    End Class

End Namespace
