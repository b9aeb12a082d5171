' Represents one certification activity recorded against a customer as a business object whose
' typed properties read and write named fields through the base class's Getter and Setter. Each
' property casts the stored value to its declared type. The two code properties have string
' companions that convert through the code's own list. CertificationActivityDescription is held in
' a separate field rather than in that storage. The shared PropertyDescriptors method returns the
' bindable properties of the interface's API type in a fixed display order.
Imports CALNENIX.Shared
Namespace CertificationInfo

    <Serializable, System.ComponentModel.Description("Certification Customer Activity")>
    Partial Public Class CertificationCustomerActivity
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivity

#Region "Factory"

        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor, so how a new instance
        ''' is initialised is decided entirely by the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to the container but starts without a
        ''' data row.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This is the standard deserialization constructor signature, forwarded to the base so the
        ''' Serializable type can be rebuilt from a serialization stream.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Names the collection type that owns instances of this class. It must stay in step with
        ''' CertificationCustomerActivities, or the base class would be told the wrong container
        ''' type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(CertificationCustomerActivities)
            End Get
        End Property

        Public Overridable Property OrganizationId As String Implements API.CertificationInfo.ICertificationCustomerActivity.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements API.CertificationInfo.ICertificationCustomerActivity.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property CertificationCode As Core.ICode Implements API.CertificationInfo.ICertificationCustomerActivity.CertificationCode
            Get
                Return CType(Getter("CertificationCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("CertificationCode", Value)
            End Set
        End Property
        Public Property CertificationCodeString As String
            Get
                ' The second argument to Getter distinguishes this read from the plain
                ' CertificationCode read, which returns an ICode; the result here is cast to
                ' String.
                Return CStr(Getter("CertificationCode", True))
            End Get
            Set(ByVal Value As String)
                ' The current CertificationCode is read first and its List resolves the string
                ' into a code object. So CertificationCode must already hold a code object before
                ' this setter is used.
                Me.CertificationCode = Me.CertificationCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property MasterCustomerId As String Implements API.CertificationInfo.ICertificationCustomerActivity.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Integer Implements API.CertificationInfo.ICertificationCustomerActivity.SubCustomerId
            Get
                ' CInt converts whatever Getter returns, so the stored value must be convertible
                ' to Integer or the read fails.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property RegistrationDate As Date Implements API.CertificationInfo.ICertificationCustomerActivity.RegistrationDate
            Get
                Return CDate(Getter("RegistrationDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("RegistrationDate", Value)
            End Set
        End Property

        Public Overridable Property CertificationActivityCode As Core.ICode Implements API.CertificationInfo.ICertificationCustomerActivity.CertificationActivityCode
            Get
                Return CType(Getter("CertificationActivityCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("CertificationActivityCode", Value)
            End Set
        End Property
        Public Property CertificationActivityCodeString As String
            Get
                Return CStr(Getter("CertificationActivityCode", True))
            End Get
            Set(ByVal Value As String)
                ' Works like CertificationCodeString: CertificationActivityCode must already hold
                ' a code object, because its List resolves the string.
                Me.CertificationActivityCode = Me.CertificationActivityCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CertificationActivityDate As Date Implements API.CertificationInfo.ICertificationCustomerActivity.CertificationActivityDate
            Get
                Return CDate(Getter("CertificationActivityDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("CertificationActivityDate", Value)
            End Set
        End Property

        Public Overridable Property Comments As String Implements API.CertificationInfo.ICertificationCustomerActivity.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setter here, so
        ''' their values can only come from the underlying storage.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.CertificationInfo.ICertificationCustomerActivity.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements API.CertificationInfo.ICertificationCustomerActivity.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.CertificationInfo.ICertificationCustomerActivity.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements API.CertificationInfo.ICertificationCustomerActivity.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only, and read through CLng as a Long; nothing in this class changes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.CertificationInfo.ICertificationCustomerActivity.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Friend, so code elsewhere in the same assembly can assign it directly. It defaults to an
        ''' empty string and lives outside the Getter/Setter storage, which is why it is absent from
        ''' the AllMembers order below.
        ''' </summary>
        Friend _CertificationActivityDescription As String = String.Empty

        Public Overridable ReadOnly Property CertificationActivityDescription As String Implements API.CertificationInfo.ICertificationCustomerActivity.CertificationActivityDescription
            Get
                Return _CertificationActivityDescription
            End Get
        End Property

        Public Overridable Property ApplicationDate As Date Implements API.CertificationInfo.ICertificationCustomerActivity.ApplicationDate
            Get
                Return CDate(Getter("ApplicationDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("ApplicationDate", Value)
            End Set
        End Property

        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim BaseCollection As System.ComponentModel.PropertyDescriptorCollection
            ' Used as the attribute filter for GetProperties, so only properties marked
            ' Bindable(True) are returned, whatever the variable's name says.
            Dim NotBrowsableCollection() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            ' The upper bound is 14, which gives 15 slots, indices 0 through 14. Adding a name
            ' means raising this bound and adding one more assignment.
            Dim AllMembers(14) As String
            AllMembers(0) = "OrganizationId"
            AllMembers(1) = "OrganizationUnitId"
            AllMembers(2) = "CertificationCode"
            AllMembers(3) = "MasterCustomerId"
            AllMembers(4) = "SubCustomerId"
            AllMembers(5) = "RegistrationDate"
            AllMembers(6) = "CertificationActivityCode"
            AllMembers(7) = "CertificationActivityDate"
            AllMembers(8) = "Comments"
            AllMembers(9) = "AddedBy"
            AllMembers(10) = "AddedOn"
            AllMembers(11) = "ChangedBy"
            AllMembers(12) = "ChangedOn"
            AllMembers(13) = "ConcurrencyId"
            AllMembers(14) = "ApplicationDate"
            ' Looks up the API type registered for the interface, then takes its properties
            ' through the type cache, filtered by the attribute array above.
            BaseCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)), NotBrowsableCollection)
            ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in
            ' array order, and the remaining properties after them alphabetically. For example,
            ' OrganizationId comes first and ApplicationDate 15th, and a bindable property not
            ' listed, such as CertificationActivityDescription, would follow them. Sort returns a
            ' new collection.
            Dim pdc = BaseCollection.Sort(AllMembers)
            Return pdc
        End Function

#End Region

    End Class

End Namespace
