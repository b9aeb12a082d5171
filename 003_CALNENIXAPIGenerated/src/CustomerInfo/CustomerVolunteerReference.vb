Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below. All state is held by
    ''' BusinessObject, so no member here needs to be marked NonSerialized.
    ''' </summary>
    <Serializable()>
    <Global.System.ComponentModel.Description("Customer Volunteer Reference")>
    Public Class CustomerVolunteerReference
        Inherits BusinessObject
        Implements ICustomerVolunteerReference

#Region "Constructors"

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks>
        ''' Do not use this constructor to create a new object.  Instead, use the <see cref="BusinessObjectCollection.AddNew()">AddNew</see>
        ''' method of the containing collection.
        ''' </remarks>
        Public Sub New()
            ' None of the constructors add state. Each one only selects which base initialisation
            ' runs.
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Constructs a new business object that is a child of the specified collection
        ''' </summary>
        ''' <param name="Container">The system-defined collection that will contain this object.</param>
        ''' <remarks>
        ''' Applications may not call this method directly. Instances of business object collections
        ''' are returned from the application object via the <see cref="IApplication.GetCollection">GetCollection</see>
        ''' method. Consult the application object provided with your specific CALNENIX implementation for additional details.
        ''' </remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary> 
        ''' Constructs a new business object that is a child of the specified collection and is  initialized with the supplied data row
        ''' </summary>
        ''' <param name="Container">The system-defined collection that will contain this object.</param>
        ''' <param name="Row">An ADO.NET datarow that will be used to initialize the properties of the business object.</param>
        ''' <remarks>
        ''' Applications may not call this method directly. Instances of business object collections
        ''' are returned from the application object via the <see cref="IApplication.GetCollection">GetCollection</see>
        ''' method. Consult the application object provided with your specific CALNENIX implementation for additional details.
        ''' </remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' This constructor fills the properties from the supplied DataRow through the base
            ' class. Every Getter key above therefore has to be a field that the row can supply.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructs a standalone business object with no associated data source
        ''' </summary>
        ''' <param name="Schema">The <see cref="ISchema">resource schema</see> that defines the metadata for this object</param>
        ''' <remarks>
        ''' Applications may not call this method directly. Instances of business object collections
        ''' are returned from the application object via the <see cref="IApplication.GetCollection">GetCollection</see>
        ''' method. Consult the application object provided with your specific CALNENIX implementation for additional details.
        ''' </remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Standard deserialization constructor
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The serialization data is forwarded unchanged to the base class. This class declares
            ' no fields of its own, so there is nothing extra to restore.
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Collection Definition"
        ''' <summary>
        ''' Container type method overloaded from <see cref="BusinessObject.ContainerType">BusinessObject</see>
        ''' </summary>
        ''' <remarks>
        ''' This property is used by the framework to automatically determine the  type of container to create. This property
        ''' may also be used to programmatically add instances to the assigned container. 
        ''' </remarks>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' This tells the framework which collection class to create for objects of this
                ' type. It must stay in step with the class that holds CustomerVolunteerReference
                ' items.
                Return GetType(CustomerVolunteerReferences)
            End Get
        End Property
#End Region

#Region "ICustomerVolunteerReference Interface"


        ''' <summary>
        '''  Gets or sets the ID for this customer volunteer reference
        ''' </summary>
        ''' <remarks>
        ''' This is the primary key for the customer volunteer reference
        ''' </remarks>
        Public Overridable Property CustomerVolunteerReferenceId() As Long Implements ICustomerVolunteerReference.CustomerVolunteerReferenceId
            Get
                ' Every property reads and writes a field keyed by a string equal to its own name.
                ' The same name appears in SortOrder. Renaming a property means changing the key
                ' and the SortOrder entry along with it, or the field lookup and the bound order
                ' go out of step.
                Return Me.Getter("CustomerVolunteerReferenceId")
            End Get
            Set(ByVal Value As Long)
                ' The key here must match the one the getter reads. Otherwise a value that was set
                ' would not come back.
                Me.Setter("CustomerVolunteerReferenceId", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the Originating Organization ID for this Customer Volunteer Reference
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements ICustomerVolunteerReference.OrganizationId
            Get
                Return Me.Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the Originating Organizational Unit ID for this Customer Volunteer Reference
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements ICustomerVolunteerReference.OrganizationUnitId
            Get
                Return Me.Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationUnitId", Value)
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the primary customer's ID for whom to retrieve customer volunteer reference information
        ''' </summary>
        ''' <remarks>
        ''' Any volunteer reference information associated with this contact will be returned.
        ''' </remarks>
        Public Overridable Property MasterCustomerId() As String Implements ICustomerVolunteerReference.MasterCustomerId
            Get
                Return Me.Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the primary customer's sub ID for whom to retrieve customer volunteer reference information
        ''' </summary>
        ''' <remarks>
        ''' Any volunteer reference information associated with this contact will be returned.
        ''' </remarks>
        Public Overridable Property SubCustomerId() As Integer Implements ICustomerVolunteerReference.SubCustomerId
            Get
                Return Me.Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the Master Customer ID for the Customer Volunteer Reference
        ''' </summary>
        Public Overridable Property ReferenceMasterCustomerId() As String Implements ICustomerVolunteerReference.ReferenceMasterCustomerId
            Get
                Return Me.Getter("ReferenceMasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("ReferenceMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the Sub Customer ID for the Customer Volunteer Reference
        ''' </summary>
        Public Overridable Property ReferenceSubCustomerId() As Integer Implements ICustomerVolunteerReference.ReferenceSubCustomerId
            Get
                Return Me.Getter("ReferenceSubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("ReferenceSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the label name for this reference
        ''' </summary>
        Public Overridable Property ReferenceLabelName() As String Implements ICustomerVolunteerReference.ReferenceLabelName
            Get
                Return Me.Getter("ReferenceLabelName")
            End Get
            Set(ByVal Value As String)
                Me.Setter("ReferenceLabelName", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the value for the "Reference Primary Phone" 
        ''' </summary>
        ''' <remarks>
        ''' Value for "Reference Primary Phone"
        ''' </remarks>
        Public Overridable Property ReferencePrimaryPhone() As String Implements ICustomerVolunteerReference.ReferencePrimaryPhone
            Get
                Return Me.Getter("ReferencePrimaryPhone")
            End Get
            Set(ByVal Value As String)
                Me.Setter("ReferencePrimaryPhone", Value)
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the value for the "Reference Primary Email Address" 
        ''' </summary>
        ''' <remarks>
        ''' Value for "Reference Primary Email Address"
        ''' </remarks>
        Public Overridable Property ReferencePrimaryEmailAddress() As String Implements ICustomerVolunteerReference.ReferencePrimaryEmailAddress
            Get
                Return Me.Getter("ReferencePrimaryEmailAddress")
            End Get
            Set(ByVal Value As String)
                Me.Setter("ReferencePrimaryEmailAddress", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the value for the "Reference Customer Volunteer Reference Comments" 
        ''' </summary>
        ''' <remarks>
        ''' Value for "Reference Customer Volunteer Reference Comments"
        ''' </remarks>
        Public Overridable Property Comments() As String Implements ICustomerVolunteerReference.Comments
            Get
                Return Me.Getter("Comments")
            End Get
            Set(ByVal Value As String)
                Me.Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' Get the Login ID of the user that created this reference
        ''' </summary>
        ''' <remarks>
        ''' This value is automatically set by the framework based on the currently logged in user.
        ''' </remarks>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerVolunteerReference.AddedBy
            Get
                ' There is no setter, so a bound grid shows this column but cannot write to it.
                ' The field is still listed in SortOrder.
                Return Me.Getter("AddedBy")
            End Get
        End Property

        ''' <summary>
        '''  Gets the date and time this Volunteer Reference was created
        ''' </summary>
        ''' <remarks>
        ''' This value is automatically set by the framework based on the current server time at the
        ''' moment the reference was created.
        ''' </remarks>
        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerVolunteerReference.AddedOn
            Get
                Return Me.Getter("AddedOn")
            End Get
        End Property

        ''' <summary>
        '''  Gets the Login ID of the user that last changed this reference
        ''' </summary>
        ''' <remarks>
        ''' This value is automatically set by the framework based on the currently logged in user.
        ''' </remarks>
        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerVolunteerReference.ChangedBy
            Get
                Return Me.Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        '''  Gets the date and time this reference was last modified
        ''' </summary>
        ''' <remarks>
        ''' This value is automatically set by the framework based on the current server time at the
        ''' moment the reference was last modified.
        ''' </remarks>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerVolunteerReference.ChangedOn
            Get
                Return Me.Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Gets the concurrency ID for this volunteer reference
        ''' </summary>
        ''' <remarks>
        ''' This value is automatically maintained by the framework to ensure data integrity
        ''' of the information for this volunteer reference.
        ''' </remarks>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerVolunteerReference.ConcurrencyId
            Get
                Return Me.Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Get Reference Customer Information
        ''' </summary>
        ''' <remarks>
        ''' Fetches a copy of the <see cref="CustomerInfo">customer info</see> object for the
        ''' customer who gave this reference.
        ''' </remarks>
        Public Overridable ReadOnly Property ReferenceCustomerInfo() As ICustomer Implements ICustomerVolunteerReference.ReferenceCustomerInfo
            Get
                ' This property is read through Getter like a plain field. It is not named in
                ' SortOrder, so it has no fixed position in bound screens.
                Return Me.Getter("ReferenceCustomerInfo")
            End Get
        End Property

        ''' <summary>
        '''  Gets or sets the date and time this volunteer reference was received
        ''' </summary>
        Public Overridable Property ReferenceReceivedDate() As Date Implements ICustomerVolunteerReference.ReferenceReceivedDate
            Get
                Return Me.Getter("ReferenceReceivedDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ReferenceReceivedDate", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the date and time this reference was contacted
        ''' </summary>
        Public Overridable Property ReferenceContactDate() As Date Implements ICustomerVolunteerReference.ReferenceContactDate
            Get
                Return Me.Getter("ReferenceContactDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ReferenceContactDate", Value)
            End Set
        End Property

        ''' <summary>
        '''  Gets or sets the date and time the status of this volunteer reference was set
        ''' </summary>
        Public Overridable Property ReferenceStatusDate() As Date Implements ICustomerVolunteerReference.ReferenceStatusDate
            Get
                Return Me.Getter("ReferenceStatusDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ReferenceStatusDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Together with ReferenceStatusCode, this is one of only two interface properties typed as
        ''' ICode rather than as a simple value. The string companions below exist for each of them.
        ''' </summary>
        Public Overridable Property ContactMethodCode() As ICode Implements ICustomerVolunteerReference.ContactMethodCode
            Get
                Return Me.Getter("ContactMethodCode")
            End Get
            Set(value As ICode)
                Me.Setter("ContactMethodCode", value)
            End Set
        End Property

        ''' <summary>
        ''' This property is not Overridable and not part of ICustomerVolunteerReference. Callers
        ''' that hold only the interface cannot reach it.
        ''' </summary>
        Public Property ContactMethodCodeString As String
            Get
                ' Passing True to Getter reads the same ContactMethodCode field as the ICode
                ' property, but as a string. The two views cannot drift apart.
                Return Me.Getter("ContactMethodCode", True)
            End Get
            Set(value As String)
                ' ContactMethodCode.List is reached through the current code object, so
                ' ContactMethodCode must not be Nothing before this setter runs. The new value
                ' goes through the ContactMethodCode setter, which keeps the string and object
                ' forms backed by the same field.
                Me.ContactMethodCode = Me.ContactMethodCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Gets or Sets the Reference Status Code
        ''' </summary>
        Public Overridable Property ReferenceStatusCode() As ICode Implements ICustomerVolunteerReference.ReferenceStatusCode
            Get
                Return Me.Getter("ReferenceStatusCode")
            End Get
            Set(value As ICode)
                Me.Setter("ReferenceStatusCode", value)
            End Set
        End Property

        ''' <summary>
        ''' This property is not Overridable and not part of ICustomerVolunteerReference. It is also
        ''' not named in SortOrder.
        ''' </summary>
        Public Property ReferenceStatusCodeString As String
            Get
                ' The True argument returns the ReferenceStatusCode field in its string form. It
                ' is the same storage the ICode property uses.
                Return Me.Getter("ReferenceStatusCode", True)
            End Get
            Set(value As String)
                ' ReferenceStatusCode.List is reached through the current code object, so
                ' ReferenceStatusCode must not be Nothing before this setter runs. The value is
                ' converted to an ICode and stored through the ReferenceStatusCode setter.
                Me.ReferenceStatusCode = Me.ReferenceStatusCode.List(value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the ID of the user this reference is assigned to
        ''' </summary>
        Public Overridable Property AssignedToUserId() As String Implements ICustomerVolunteerReference.AssignedToUserId
            Get
                Return Me.Getter("AssignedToUserId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("AssignedToUserId", Value)
            End Set
        End Property


        ''' <summary>
        ''' Gets a (read-only) copy of the user info object associated with this volunteer reference.
        ''' </summary>
        ''' <remarks>
        ''' Fetches a copy of the <see cref="PersonaSecurityUser">user info</see> object of the user
        ''' this reference is assigned to. 
        ''' </remarks>
        Public Overridable ReadOnly Property AssignedUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements ICustomerVolunteerReference.AssignedUserInfo
            Get
                ' This property is not in SortOrder. AssignedToUserId is the bindable value that
                ' identifies the assigned user.
                Return Me.Getter("AssignedUserInfo")
            End Get
        End Property

#End Region

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Each entry must match a property name exactly, including case. A property that is
            ' left out or misspelled here loses its fixed slot and drops to the default order
            ' after the listed ones. The separator is a semicolon, and no entry may contain one.
            ' The string has no trailing semicolon, so Split produces no empty name.
            Const SortOrder As String = "CustomerVolunteerReferenceId;" & _
                                        "OrganizationId;" & _
                                        "OrganizationUnitId;" & _
                                        "MasterCustomerId;" & _
                                        "SubCustomerId;" & _
                                        "ReferenceMasterCustomerId;" & _
                                        "ReferenceSubCustomerId;" & _
                                        "ReferenceLabelName;" & _
                                        "ReferencePrimaryPhone;" & _
                                        "ReferencePrimaryEmailAddress;" & _
                                        "Comments;" & _
                                        "AddedBy;" & _
                                        "AddedOn;" & _
                                        "ChangedBy;" & _
                                        "ChangedOn;" & _
                                        "ConcurrencyId;" & _
                                        "ReferenceReceivedDate;" & _
                                        "ReferenceContactDate;" & _
                                        "ReferenceStatusDate;" & _
                                        "ContactMethodCode;" & _
                                        "ReferenceStatusCode;" & _
                                        "AssignedToUserId"

            ' In Visual Basic the array bound is the upper index, so this declares a one-element
            ' array. It carries Bindable(True) as the attribute argument of the lookup.
            Dim BindingAttr(0) As Attribute
            BindingAttr(0) = New BindableAttribute(True)

            ' The descriptors come from the type the application maps to
            ' ICustomerVolunteerReference, not from GetType(Me). This is a Shared method, so no
            ' instance is needed, and the lookup runs again on every call.
            Dim TypeProps As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerVolunteerReference)), BindingAttr)
            ' Sort applies the names in SortOrder first, in that exact order, and then places
            ' every remaining descriptor in the collection's default order, usually alphabetical.
            ' ReferenceCustomerInfo, AssignedUserInfo, ContactMethodCodeString and
            ' ReferenceStatusCodeString are not listed, so if they are returned at all they come
            ' after AssignedToUserId. Sort returns a new collection and leaves TypeProps
            ' unchanged.
            Return TypeProps.Sort(SortOrder.Split(";"c))
        End Function

    End Class
End Namespace
