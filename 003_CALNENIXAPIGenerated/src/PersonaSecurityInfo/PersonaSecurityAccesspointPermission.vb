Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API
Namespace PersonaSecurityInfo

  ''' <summary>
  '''Persona Security Access-point Permission
  ''' </summary>
  <Serializable(), ComponentModel.Description("Persona Security Access-point Permission")> _
  Public Class PersonaSecurityAccesspointPermission
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission


    ''' <summary>
    ''' GroupName and AccesspointDescription return these fields rather than going through the
    ''' schema Getter. This class never assigns them, so here they stay empty strings. They are also
    ''' left out of the PropertyDescriptors list below.
    ''' </summary>
    Friend _GroupName As String = String.Empty
    Friend _AccesspointDescription As String = String.Empty
    ''' <summary>
    ''' This flag is read by IsObjectStateAdded and starts as False. This class never sets it.
    ''' </summary>
    Friend _IsObjectStateAdded As Boolean

    ''' <summary>
    '''Default Constructor For PersonaSecurityAccesspointPermission
    ''' </summary>
    Public Sub New

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspointPermission, sets its container and registers the object
    ''' with its container.
    '''
    ''' Called by a collection object to instantiate a new object and add it to that collection
    ''' </summary>
    ''' <param name="Container">An IBusinessObjectCollection that will act as the container for the new object.  The newly created object will call RegisterBusinessObject on that container to add itself to the collection. </param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing as the row makes the object register with the container without loading
      ' any data. The row overload below does both.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspointPermission, sets its container, registers the object
    ''' with its container, and loads it with the information specified in the Row parameter.
    '''
    ''' Called by a collection object when rehydrating an object from the database
    ''' </summary>
    ''' <param name="Container">An IBusinessObjectCollection that represents the collection that this object will join.  The newly created object will call RegisterBusinessObject on that container to add itself to the collection. </param>
    ''' <param name="Row">A DataRow containing information to load the object from the database.  Generally this is provided by the container during LoadAll or LoadByFilter actions by the consumer.  The Row is passed to BaseFill which calls the LoadFromRow method of the object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      ' The row is handed to the base class, which loads the property values from it as well as
      ' joining the container.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspointPermission and initializes its schema, which ultimately creates all the properties on the object.
    '''
    ''' Called by API outside of a collection (rather from the Get statement of the generated type (DirectCast(NewObject(AccessStrings.PersonaSecurityAccesspointPermission),IPersonaSecurityAccesspointPermission)
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      ' This overload is used outside a collection, so the object gets its schema directly instead
      ' of from a container.
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspointPermission from serialized data.
    ''' </summary>
    ''' <param name="info">A SerializationInfo containing information to load the object from the serialized data.</param>
    ''' <param name="context">A StreamingContext containing the source of the serialized data stream.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This defines the class type that is expected to contain instances of Persona Security Access-point Permission, namely PersonaSecurityAccesspointPermissions.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This names the collection class, not its interface, as the expected container for these
        ' objects.
        Return GetType(PersonaSecurityAccesspointPermissions)
      End Get
    End Property

    ''' <summary>
    '''Gets or sets the value for the Group Id.
    ''' </summary>
    Public Overridable Property GroupId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.GroupId
      Get
        Return CType(Getter("GroupId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("GroupId", Value)
      End Set
    End Property

    ''' <summary>
    '''Added By
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get

    End Property

    ''' <summary>
    '''Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.AddedOn
      Get
        ' If Getter yields Nothing, CType gives the default Date value here instead of raising an
        ' error. The same applies to ChangedOn.
        Return CType(Getter("AddedOn"), Date)
      End Get

    End Property

    ''' <summary>
    '''Changed By
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get

    End Property

    ''' <summary>
    '''Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get

    End Property

    ''' <summary>
    '''Returns the value for the Concurrency ID.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.ConcurrencyId
      Get
        ' If Getter yields Nothing, CType turns it into 0, so a missing concurrency value reads as
        ' 0.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get

    End Property

    ''' <summary>
    '''Access-point Code
    ''' </summary>
    Public Overridable Property AccesspointCode() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.AccesspointCode
      Get
        Return CType(Getter("AccesspointCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("AccesspointCode", Value)
      End Set
    End Property

    ''' <summary>
    '''This single object property displays information about the parent object.
    ''' </summary>
    Public Overridable ReadOnly Property AccesspointInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.AccesspointInfo
      Get
        ' AccesspointInfo and GroupInfo are read-only here. The linked objects come from the base
        ' Getter, and this class does not build them.
        Return CType(Getter("AccesspointInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
      End Get

    End Property

    ''' <summary>
    '''This single object property displays information about the parent object.
    ''' </summary>
    Public Overridable ReadOnly Property GroupInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.GroupInfo
      Get
        Return CType(Getter("GroupInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
      End Get

    End Property

    ''' <summary>
    '''Group Description
    ''' </summary>
    Public Overridable ReadOnly Property GroupName() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.GroupName
      Get
        Return _GroupName
      End Get

    End Property

    ''' <summary>
    '''Access-point Description
    ''' </summary>
    Public Overridable ReadOnly Property AccesspointDescription() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.AccesspointDescription
      Get
        Return _AccesspointDescription
      End Get

    End Property

    ''' <summary>
    '''This is Identifier to identify the item recently added or not
    ''' </summary>
    Public Overridable ReadOnly Property IsObjectStateAdded() As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.IsObjectStateAdded
      Get
        Return _IsObjectStateAdded
      End Get

    End Property

    ''' <summary>
    ''' Gets or sets the value for the Organization Id property.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value for the Organization Unit Id property.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Returns all the Property Descriptors which are available in the PersonaSecurityAccesspointPermission Object.
    '''
    ''' This method returns the bindable Property Descriptors of the type registered for the interface, sorted in the listed order.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection with all the property descriptors that are in the PersonaSecurityAccesspointPermission object.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' The names in this array must match the property names exactly. Sort places them first and
      ' in this order, and any other descriptors follow alphabetically. The field-backed
      ' GroupName, AccesspointDescription and IsObjectStateAdded are not listed.
      Dim List() As String = {"GroupId",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId",
                "AccesspointCode",
                "OrganizationId",
                "OrganizationUnitId"}
      ' This one-element array is passed as a filter, so only properties marked Bindable(True) are
      ' asked for.
      Dim Attributes(0) As Attribute
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type is looked up from the interface at run time. The descriptors therefore describe
      ' whatever type is registered for it, which need not be this class.
      Dim Descriptors As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermission)), Attributes)

      Return Descriptors.Sort(List)

    End Function


  End Class

End Namespace
