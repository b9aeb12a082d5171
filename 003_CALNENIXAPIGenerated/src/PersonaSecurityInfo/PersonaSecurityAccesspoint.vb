Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API
Namespace PersonaSecurityInfo

  ''' <summary>
  '''Persona Security Access-point
  ''' </summary>
  <Serializable(), ComponentModel.Description("Persona Security Access-point")> _
  Public Class PersonaSecurityAccesspoint
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint


    ''' <summary>
    '''Default Constructor For PersonaSecurityAccesspoint
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspoint, sets its container and registers the object
    ''' with its container.
    '''
    ''' Called by a collection object to instantiate a new object and add it to that collection
    ''' </summary>
    ''' <param name="Container">An IBusinessObjectCollection that will act as the container for the new object.  The newly created object will call RegisterBusinessObject on that container to add itself to the collection. </param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing as the row makes the object register with the container without loading
      ' any data.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspoint, sets its container, registers the object
    ''' with its container, and loads it with the information specified in the Row parameter.
    '''
    ''' Called by a collection object when rehydrating an object from the database
    ''' </summary>
    ''' <param name="Container">An IBusinessObjectCollection that represents the collection that this object will join.  The newly created object will call RegisterBusinessObject on that container to add itself to the collection. </param>
    ''' <param name="Row">A DataRow containing information to load the object from the database.  Generally this is provided by the container during LoadAll or LoadByFilter actions by the consumer.  The Row is passed to BaseFill which calls the LoadFromRow method of the object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      ' The row is handed to the base class, which fills the property values from it while joining
      ' the container.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspoint and initializes its schema, which ultimately creates all the properties on the object.
    '''
    ''' Called by API outside of a collection (rather from the Get statement of the generated type (DirectCast(NewObject(AccessStrings.PersonaSecurityAccesspoint),IPersonaSecurityAccesspoint)
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      ' This overload is used outside a collection, so the object gets its schema directly instead
      ' of from a container.
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Creates a new instance of PersonaSecurityAccesspoint from serialized data.
    ''' </summary>
    ''' <param name="info">A SerializationInfo containing information to load the object from the serialized data.</param>
    ''' <param name="context">A StreamingContext containing the source of the serialized data stream.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This defines the class type that is expected to contain instances of Persona Security Access-point, namely PersonaSecurityAccesspoints.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This names the collection class that holds access points. Its schema maps them to the
        ' PSM_Accesspoint table.
        Return GetType(PersonaSecurityAccesspoints)
      End Get
    End Property

    ''' <summary>
    '''Access-point Description
    ''' </summary>
    Public Overridable Property AccesspointDescription() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AccesspointDescription
      Get
        ' The schema limits this value to 255 characters and marks it as required.
        Return CType(Getter("AccesspointDescription"), String)
      End Get
      Set(ByVal Value As String)
        Setter("AccesspointDescription", Value)
      End Set
    End Property

    ''' <summary>
    '''Is Active?
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.ActiveFlag
      Get
        ' If Getter yields Nothing, CType turns it into False. ActiveFlag, AdministrativeFlag and
        ' AvailableToDataServices all behave this way.
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    '''Added By
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get

    End Property

    ''' <summary>
    '''Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AddedOn
      Get
        ' If Getter yields Nothing, CType gives the default Date value here instead of raising an
        ' error.
        Return CType(Getter("AddedOn"), Date)
      End Get

    End Property

    ''' <summary>
    '''Changed By
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get

    End Property

    ''' <summary>
    '''Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get

    End Property

    ''' <summary>
    '''Returns the value for the Concurrency ID.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.ConcurrencyId
      Get
        ' If Getter yields Nothing, CType turns it into 0, so a missing concurrency value reads as
        ' 0.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get

    End Property

    ''' <summary>
    '''Access-point Code
    ''' </summary>
    Public Overridable Property AccesspointCode() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AccesspointCode
      Get
        ' This is the key of the access point. The schema makes it read-only on update, stores it
        ' in uppercase, and limits it to 24 characters.
        Return CType(Getter("AccesspointCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("AccesspointCode", Value)
      End Set
    End Property

    ''' <summary>
    '''This list property displays the member groups.
    ''' </summary>
    Public Overridable ReadOnly Property MemberGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.MemberGroups
      Get
        ' This returns the permissions collection declared by the MemberGroups list property,
        ' which is linked to this object through AccesspointCode.
        Return CType(Getter("MemberGroups"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions)
      End Get

    End Property

    ''' <summary>
    '''AdministrativeFlag shows that this access point is Administrative access point.
    ''' </summary>
    Public Overridable ReadOnly Property AdministrativeFlag() As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AdministrativeFlag
      Get
        ' This class offers no setter for this flag, unlike ActiveFlag and
        ' AvailableToDataServices.
        Return CType(Getter("AdministrativeFlag"), Boolean)
      End Get

    End Property

    ''' <summary>
    '''Indicates whether this access point is available to the data services
    ''' </summary>
    Public Overridable Property AvailableToDataServices() As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AvailableToDataServices
      Get
        Return CType(Getter("AvailableToDataServices"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("AvailableToDataServices", Value)
      End Set
    End Property

    ''' <summary>
    ''' Assigns a specific Group to this Access-point.
    '''
    ''' Not implemented in the generated layer; the base layer provides it.
    ''' </summary>
    ''' <param name="GroupId">The Group to assign.</param>
    Public Overridable Sub AssignGroup(ByVal GroupId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AssignGroup
      Throw New NotImplementedException(" AssignGroup is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Assigns all Persona Security Group Group(s) to this Access-point.
    '''
    ''' </summary>
    Public Overridable Sub AssignGroupAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.AssignGroupAll
      Throw New NotImplementedException(" AssignGroupAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' UnAssigns a specific Group from this Access-point.
    '''
    ''' </summary>
    ''' <param name="GroupId">The Group to unassign.</param>
    Public Overridable Sub UnAssignGroup(ByVal GroupId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.UnAssignGroup
      Throw New NotImplementedException(" UnAssignGroup is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' UnAssigns all Groups from this Access-point.
    '''
    ''' </summary>
    Public Overridable Sub UnAssignGroupAll() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint.UnAssignGroupAll
      Throw New NotImplementedException(" UnAssignGroupAll is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Returns all the Property Descriptors which are available in the PersonaSecurityAccesspoint Object.
    '''
    ''' This method returns the bindable Property Descriptors of the type registered for the interface, sorted in the listed order.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection with all the property descriptors that are in the PersonaSecurityAccesspoint object.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' The names in this array must match the property names exactly. Sort places them first and
      ' in this order, and any other descriptors follow alphabetically. The MemberGroups list is
      ' not named here.
      Dim List() As String = {"AccesspointDescription",
                "ActiveFlag",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId",
                "AccesspointCode",
                "AdministrativeFlag",
                "AvailableToDataServices"}
      ' This one-element array is passed as a filter, so only properties marked Bindable(True) are
      ' asked for.
      Dim Attributes(0) As Attribute
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type is looked up from the interface at run time. The descriptors therefore describe
      ' whatever type is registered for it, which need not be this class.
      Dim Descriptors As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)), Attributes)

      Return Descriptors.Sort(List)

    End Function


  End Class

End Namespace
