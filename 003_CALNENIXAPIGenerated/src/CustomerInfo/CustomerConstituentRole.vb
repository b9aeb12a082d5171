' Represents one customer constituent role as a business object whose values are read and written
' through the base BusinessObject's Getter and Setter, keyed by field-name strings. The
' constructors only forward to the matching base constructors, so they decide whether the object
' starts from a container, a DataRow, a schema or serialized data. The role code can be set either
' as an ICode or as a string, and the string is resolved into a code object. Audit fields,
' ActiveFlag, ConcurrencyId and CustomerInfo have no setters. The shared PropertyDescriptors
' function returns the bindable properties in a fixed display order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Constituents within an organization's customer base each maintain their own role(s).
    ''' </summary>
    <Description("Customer Constituent Role")>
    <Serializable>
    Public Class CustomerConstituentRole
        Inherits BusinessObject
        Implements ICustomerConstituentRole

        ''' <summary>
        ''' None of these constructors set any fields themselves; all initialization happens in the
        ''' BusinessObject constructor each one calls.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object is tied to the collection without a DataRow
            ' supplied here.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Use this overload when an existing DataRow should be paired with the object inside the
        ''' given collection.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The runtime calls this signature when it deserializes the type, which is marked
        ''' Serializable. Removing it breaks deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Reports the collection class that holds these objects, so it must name the
                ' plural collection type that matches this class.
                Return GetType(CustomerConstituentRoles)
            End Get
        End Property

        Public Overridable Property CustomerConstituentRoleId() As Long Implements ICustomerConstituentRole.CustomerConstituentRoleId
            Get
                ' Every accessor passes a literal field name. Renaming a property without changing
                ' its string leaves the lookup pointing at the old field.
                Return Getter(Of Long)("CustomerConstituentRoleId")
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerConstituentRoleId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements ICustomerConstituentRole.OrganizationId
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements ICustomerConstituentRole.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements ICustomerConstituentRole.MasterCustomerId
            Get
                Return Getter(Of String)("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements ICustomerConstituentRole.SubCustomerId
            Get
                Return Getter(Of Integer)("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

#Region "ConstituentRoleCode"
        ''' <summary>
        ''' Holds the role as an ICode object; ConstituentRoleCodeString below offers a string view
        ''' of the same field.
        ''' </summary>
        Public Overridable Property ConstituentRoleCode() As ICode Implements ICustomerConstituentRole.ConstituentRoleCode
            Get
                Return Getter(Of ICode)("ConstituentRoleCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("ConstituentRoleCode", Value)
            End Set
        End Property

        ' Associate the string here with the ICode in the property above
        Public Property ConstituentRoleCodeString() As String Implements ICustomerConstituentRole.ConstituentRoleCodeString
            Get
                ' Reads the same "ConstituentRoleCode" field as the ICode property, but passes
                ' True as a second argument, and the result is typed String.
                Return Getter(Of String)("ConstituentRoleCode", True)
            End Get
            Set(ByVal Value As String)
                ' The right-hand ConstituentRoleCode is the current property value. Its List is
                ' searched with the given string, the match is converted with ToCodeObject, and
                ' the result is assigned through the ICode property so the write still goes
                ' through Setter.
                Me.ConstituentRoleCode = ConstituentRoleCode.List(Value).ToCodeObject()
            End Set
        End Property

#End Region

        Public Overridable Property PrimaryFlag() As Boolean Implements ICustomerConstituentRole.PrimaryFlag
            Get
                Return Getter(Of Boolean)("PrimaryFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("PrimaryFlag", Value)
            End Set
        End Property

        Public Overridable Property BeginDate() As Date Implements ICustomerConstituentRole.BeginDate
            Get
                Return Getter(Of Date)("BeginDate")
            End Get
            Set(ByVal Value As Date)
                Setter("BeginDate", Value)
            End Set
        End Property

        Public Overridable Property EndDate() As Date Implements ICustomerConstituentRole.EndDate
            Get
                Return Getter(Of Date)("EndDate")
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' There is no setter, so this flag only reflects the underlying data, unlike BeginDate and
        ''' EndDate, which callers can change.
        ''' </summary>
        Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements ICustomerConstituentRole.ActiveFlag
            Get
                Return Getter(Of Boolean)("ActiveFlag")
            End Get
        End Property

        Public Overridable Property Comments() As String Implements ICustomerConstituentRole.Comments
            Get
                Return Getter(Of String)("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn are all read-only here. Their values come only
        ''' from the data behind the object.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerConstituentRole.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerConstituentRole.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerConstituentRole.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerConstituentRole.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only, so callers can read the concurrency value but cannot assign it through this
        ''' class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerConstituentRole.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Returns the related customer as an ICustomer through the same Getter path. It is left
        ''' out of the PropertyDescriptors ordering list.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As ICustomer Implements ICustomerConstituentRole.CustomerInfo
            Get
                Return Getter(Of ICustomer)("CustomerInfo")
            End Get
        End Property

        Public Overridable Property DisplayOrder() As Integer Implements ICustomerConstituentRole.DisplayOrder
            Get
                Return Getter(Of Integer)("DisplayOrder")
            End Get
            Set(ByVal Value As Integer)
                Setter("DisplayOrder", Value)
            End Set
        End Property
        ''' <summary>
        ''' Shadows hides the base class's shared function of the same name, so a call made through
        ''' the base type reaches the base version, not this one.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Resolves the API type registered for ICustomerConstituentRole, takes its properties
            ' marked Bindable(True) from the type cache, and sorts them.
            ' PropertyDescriptorCollection.Sort places the 17 listed names first in this order and
            ' sorts any remaining descriptors alphabetically after them. So a bindable
            ' ConstituentRoleCodeString would follow DisplayOrder.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerConstituentRole)), {New BindableAttribute(True)}).Sort({
            NameOf(CustomerConstituentRoleId),
            NameOf(OrganizationId),
            NameOf(OrganizationUnitId),
            NameOf(MasterCustomerId),
            NameOf(SubCustomerId),
            NameOf(ConstituentRoleCode),
            NameOf(PrimaryFlag),
            NameOf(BeginDate),
            NameOf(EndDate),
            NameOf(ActiveFlag),
            NameOf(Comments),
            NameOf(AddedBy),
            NameOf(AddedOn),
            NameOf(ChangedBy),
            NameOf(ChangedOn),
            NameOf(ConcurrencyId),
            NameOf(DisplayOrder)
         })


        End Function

    End Class

End Namespace
