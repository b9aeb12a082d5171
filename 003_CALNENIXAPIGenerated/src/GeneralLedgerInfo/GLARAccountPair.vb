Option Strict On
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo

    ''' <summary>
    ''' One receivables and prepayment account pair for a company and subsystem. Every value is read
    ''' and written through Getter and Setter under a string key. Each key has to match its property
    ''' name, or the value cannot be found.
    ''' </summary>
    <Serializable(),
    Description("GL AR Account Pair")>
    Public Class GLARAccountPair
        Inherits BusinessObject
        Implements IGLARAccountPair

#Region "Constructors"
        ''' <summary>
        ''' Create a default new instance
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' There is no DataRow yet, so the base class gets Nothing for the row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This deserialization constructor needs exactly this signature so that a serialized
        ''' instance can be rebuilt. Keep it when you change the class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Overriden Properties"
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' This is the collection type that holds instances of this class.
                Return GetType(GLARAccountPairs)
            End Get
        End Property
#End Region

#Region "Public Methods"
#End Region

#Region "Public Properties"
        Public Overridable Property OrganizationId() As String Implements IGLARAccountPair.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationUnitId() As String Implements IGLARAccountPair.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property AddedBy() As String Implements IGLARAccountPair.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        ''' <summary>
        ''' In Visual Basic, CType of Nothing to DateTime gives the default date rather than
        ''' throwing. A missing value therefore reads as the default date.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IGLARAccountPair.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String Implements IGLARAccountPair.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IGLARAccountPair.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property
        ''' <summary>
        ''' This value has no setter here, so callers can only read it. A missing value comes back
        ''' as 0 through CType.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IGLARAccountPair.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        Public Overridable Property Purpose() As String Implements IGLARAccountPair.Purpose
            Get
                Return CType(Getter("Purpose"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Purpose", Value)
            End Set
        End Property
        Public Overridable Property CompanyNumber() As Core.ICode Implements IGLARAccountPair.CompanyNumber
            Get
                Return CType(Getter("CompanyNumber"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("CompanyNumber", Value)
            End Set
        End Property
        Public Property CompanyNumberString() As String
            Get
                ' The second Getter argument asks for the string form of the code rather than the
                ' code object.
                Return CType(Getter("CompanyNumber", True), String)
            End Get
            Set(ByVal Value As String)
                ' The lookup goes through the List of the code currently held. CompanyNumber must
                ' already hold a code object before this setter is used.
                CompanyNumber = CompanyNumber.List(Value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property ARAccount() As Core.ICode Implements IGLARAccountPair.ARAccount
            Get
                Return CType(Getter("ARAccount"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("ARAccount", Value)
            End Set
        End Property
        Public Property ARAccountString() As String
            Get
                Return CType(Getter("ARAccount", True), String)
            End Get
            Set(ByVal Value As String)
                ' The same rule applies here: ARAccount must already hold a code object before a
                ' string can be assigned.
                ARAccount = ARAccount.List(Value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property PPLAccount() As Core.ICode Implements IGLARAccountPair.PPLAccount
            Get
                Return CType(Getter("PPLAccount"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("PPLAccount", Value)
            End Set
        End Property
        Public Property PPLAccountString() As String Implements IGLARAccountPair.PPLAccountString
            Get
                Return CType(Getter("PPLAccount", True), String)
            End Get
            Set(ByVal Value As String)
                PPLAccount = PPLAccount.List(Value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' This value is read only. It carries the account master record behind ARAccount.
        ''' </summary>
        Public Overridable ReadOnly Property ARAccountInfo() As IGLAccountMaster Implements IGLARAccountPair.ARAccountInfo
            Get
                Return CType(Getter("ARAccountInfo"), IGLAccountMaster)
            End Get
        End Property
        Public Overridable ReadOnly Property PPLAccountInfo() As IGLAccountMaster Implements IGLARAccountPair.PPLAccountInfo
            Get
                Return CType(Getter("PPLAccountInfo"), IGLAccountMaster)
            End Get
        End Property
        Public Overridable Property Subsystem() As Core.ICode Implements IGLARAccountPair.Subsystem
            Get
                Return CType(Getter("Subsystem"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("Subsystem", Value)
            End Set
        End Property
        Public Property SubsystemString() As String
            Get
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                Subsystem = Subsystem.List(Value).ToCodeObject()
            End Set
        End Property
#End Region

        ''' <summary>
        '''   <para>Return a property descriptor collection of all exposed properties for the
        '''   GLARAccountPair class.</para>
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Visual Basic array bounds are upper indexes, so Attrib(0) holds one element.
            Dim Attrib(0) As Attribute
            Dim props As PropertyDescriptorCollection

            ' PropertySort(11) holds 12 names, at indexes 0 to 11. Size the array to match the
            ' number of entries below.
            Dim PropertySort(11) As String

            PropertySort(0) = "OrganizationId"
            PropertySort(1) = "OrganizationUnitId"
            PropertySort(2) = "AddedBy"
            PropertySort(3) = "AddedOn"
            PropertySort(4) = "ChangedBy"
            PropertySort(5) = "ChangedOn"
            PropertySort(6) = "ConcurrencyId"
            PropertySort(7) = "Purpose"
            PropertySort(8) = "CompanyNumber"
            PropertySort(9) = "ARAccount"
            PropertySort(10) = "PPLAccount"


            PropertySort(11) = "Subsystem"

            Attrib(0) = New BindableAttribute(True)
            ' Only properties marked Bindable(True) are returned. They are read from the API type
            ' that App maps to IGLARAccountPair.
            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLARAccountPair)), Attrib)
            ' The names in PropertySort come first, in the listed order. Any other returned
            ' properties follow in alphabetical order.
            Return props.Sort(PropertySort)
        End Function

    End Class
End Namespace
