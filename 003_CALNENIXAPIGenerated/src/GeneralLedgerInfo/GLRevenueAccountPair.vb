' Wraps one stored revenue/deferred account pairing as a bindable business object whose values all
' live in the base BusinessObject and are reached by field name through Getter and Setter. Each
' account field is exposed twice: an ICode property, and a String companion that reads the same
' stored key as text and writes by resolving the text to a code object through the current code's
' List. The audit fields and ConcurrencyId are read-only here. The shared PropertyDescriptors
' function gives binding clients the property set in a fixed column order.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.DataProperty

Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo
    <Serializable()> <Description("GL Revenue Account Pair")> Public Class GLRevenueAccountPair
        Inherits BusinessObject
        Implements IGLRevenueAccountPair

        ''' <summary>
        ''' Public Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' Public Constructor. Sets the collection member.
        ''' </summary>
        ''' <remarks>Used by the business object when it creates itself.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Creates the object as a member of a collection; passing Nothing for the row means
            ' the object is not built from a data table row.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Public Constructor. Sets the collection member.
        ''' </summary>
        ''' <remarks>Used by the business object when it loads from a data table.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Creates the object from a data table row inside its collection; the base class
            ' receives both the container and the row.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Public Constructor. Sets the schema.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal Schema As ISchema)
            ' Creates the object against an explicit schema rather than a containing collection.
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization constructor required by the Serializable attribute pattern; the base
            ' class restores the state from the serialization info.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names the collection type that holds these objects, so code working through the
                ' base class can find the container type.
                Return GetType(GLRevenueAccountPairs)
            End Get
        End Property

#Region "IGLRevenueAccountPair Interface"
        Public Overridable Property OrganizationId As String Implements IGLRevenueAccountPair.OrganizationId
            Get
                ' CStr turns a Nothing value from Getter into Nothing rather than throwing.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationUnitId As String Implements IGLRevenueAccountPair.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property AddedBy As String Implements IGLRevenueAccountPair.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As Date Implements IGLRevenueAccountPair.AddedOn
            Get
                ' AddedOn and ChangedOn have no setter, so this class offers no way to assign
                ' them; CDate of Nothing yields the default Date.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As String Implements IGLRevenueAccountPair.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As Date Implements IGLRevenueAccountPair.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IGLRevenueAccountPair.ConcurrencyId
            Get
                ' ConcurrencyId is exposed read-only; CLng of Nothing yields 0.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property
        Public Overridable Property DeferredAccount As ICode Implements IGLRevenueAccountPair.DeferredAccount
            Get
                ' DirectCast passes Nothing through unchanged but throws InvalidCastException if
                ' the stored value does not implement ICode.
                Return DirectCast(Getter("DeferredAccount"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DeferredAccount", Value)
            End Set
        End Property
        Public Property DeferredAccountString As String Implements IGLRevenueAccountPair.DeferredAccountString
            Get
                ' Reads the same "DeferredAccount" key as the ICode property, so the text and
                ' code-object views always show one stored value.
                Return Getter(Of String)("DeferredAccount", True)
            End Get
            Set(ByVal Value As String)
                ' The text is resolved through the List of the code object already held in
                ' DeferredAccount, and the result is assigned through the ICode setter, so the
                ' current value must be set before this setter is used.
                DeferredAccount = DeferredAccount.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property DeferredCompanyAccount As ICode Implements IGLRevenueAccountPair.DeferredCompanyAccount
            Get
                Return DirectCast(Getter("DeferredCompanyAccount"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DeferredCompanyAccount", Value)
            End Set
        End Property
        Public Property DeferredCompanyAccountString As String Implements IGLRevenueAccountPair.DeferredCompanyAccountString
            Get
                Return Getter(Of String)("DeferredCompanyAccount", True)
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as DeferredAccountString: the existing
                ' DeferredCompanyAccount code object supplies the List that turns the text into a
                ' code object.
                DeferredCompanyAccount = DeferredCompanyAccount.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property RevenueAccount As ICode Implements IGLRevenueAccountPair.RevenueAccount
            Get
                Return DirectCast(Getter("RevenueAccount"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RevenueAccount", Value)
            End Set
        End Property
        Public Property RevenueAccountString As String Implements IGLRevenueAccountPair.RevenueAccountString
            Get
                Return Getter(Of String)("RevenueAccount", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the current RevenueAccount's List and stores the
                ' result through the ICode setter under the "RevenueAccount" key.
                RevenueAccount = RevenueAccount.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property RevenueCompanyAccount As ICode Implements IGLRevenueAccountPair.RevenueCompanyAccount
            Get
                Return DirectCast(Getter("RevenueCompanyAccount"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RevenueCompanyAccount", Value)
            End Set
        End Property
        Public Property RevenueCompanyAccountString As String Implements IGLRevenueAccountPair.RevenueCompanyAccountString
            Get
                Return Getter(Of String)("RevenueCompanyAccount", True)
            End Get
            Set(ByVal Value As String)
                RevenueCompanyAccount = RevenueCompanyAccount.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property Subsystem As ICode Implements IGLRevenueAccountPair.Subsystem
            Get
                Return DirectCast(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property
        Public Property SubsystemString As String Implements IGLRevenueAccountPair.SubsystemString
            Get
                Return Getter(Of String)("Subsystem", True)
            End Get
            Set(ByVal Value As String)
                ' Subsystem follows the same text-to-code pattern, so a Subsystem code object must
                ' already be present for the lookup.
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable ReadOnly Property RevenueAccountInfo As IGLAccountMaster Implements IGLRevenueAccountPair.RevenueAccountInfo
            Get
                ' The two Info properties are read-only and are not named in the
                ' PropertyDescriptors order list, so they fall after the ordered columns when
                ' sorted.
                Return DirectCast(Getter("RevenueAccountInfo"), IGLAccountMaster)
            End Get
        End Property
        Public Overridable ReadOnly Property DeferredAccountInfo As IGLAccountMaster Implements IGLRevenueAccountPair.DeferredAccountInfo
            Get
                Return DirectCast(Getter("DeferredAccountInfo"), IGLAccountMaster)
            End Get
        End Property
        Public Overridable Property SystemDefaultFlag As Boolean Implements IGLRevenueAccountPair.SystemDefaultFlag
            Get
                ' CBool of Nothing gives False, so an unset flag reads as False.
                Return CBool(Getter("SystemDefaultFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("SystemDefaultFlag", Value)
            End Set
        End Property
        Public Overridable Property ActiveFlag As Boolean Implements IGLRevenueAccountPair.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Gets a list of property descriptors for the public properties of this object.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The array starts empty and is then resized to hold exactly one attribute,
            ' BindableAttribute(True), which is passed to the type cache lookup.
            Dim attributes(-1) As Attribute
            Dim properties As PropertyDescriptorCollection
            ' Upper bound 13 gives 14 slots; adding a property to the order means raising this
            ' bound and filling the new index.
            Dim order(13) As String

            ReDim attributes(0)
            attributes(0) = New BindableAttribute(True)

            order(0) = "OrganizationId"
            order(1) = "OrganizationUnitId"
            order(2) = "AddedBy"
            order(3) = "AddedOn"
            order(4) = "ChangedBy"
            order(5) = "ChangedOn"
            order(6) = "ConcurrencyId"
            order(7) = "DeferredAccount"
            order(8) = "DeferredCompanyAccount"
            order(9) = "RevenueAccount"
            order(10) = "RevenueCompanyAccount"
            order(11) = "Subsystem"
            order(12) = "SystemDefaultFlag"
            order(13) = "ActiveFlag"

            ' Properties are taken from the concrete API type registered for the interface, not
            ' from this class directly, with the bindable attribute passed along.
            properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLRevenueAccountPair)), attributes)
            ' PropertyDescriptorCollection.Sort places the named properties first in the array's
            ' order and sorts the rest alphabetically; for example OrganizationId comes first and
            ' ActiveFlag fourteenth, followed by DeferredAccountInfo, DeferredAccountString and
            ' the other unnamed properties in alphabetical order.
            Return properties.Sort(order)

        End Function

    End Class
End Namespace
