' Represents one membership row that links a user to an organization and organization unit, as a
' business object whose column values are read and written by property name through the inherited
' Getter and Setter. The related lists and the user record come from the same Getter and are cast
' to their interfaces. The organization and unit names and info objects are different: they come
' from Friend fields that other code in the assembly must fill. The two assigned-data methods
' always throw, and PropertyDescriptors gives data binding the nine column properties in a fixed
' order.
Namespace PersonaSecurityInfo

  ''' -----------------------------------------------------------------------------
  ''' Project	 : CslaGeneratorNamespaceBusinessObjectGen
  ''' Class	 : PersonaSecurityOrganizationMember
  ''' 
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' A PersonaSecurityOrganizationMember object represents the data on one row of the PSM_ORG_UNIT_MBR table.
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  <Serializable(), System.ComponentModel.Description("PersonaSecurity Organization Member")> _
  Public Class PersonaSecurityOrganizationMember
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember


    ''' <summary>
    ''' Display names that no Getter call supplies; they stay empty strings until code in the same
    ''' assembly assigns them, so OrganizationName and OrganizationUnitName return "" rather than
    ''' Nothing by default.
    ''' </summary>
    Friend _OrganizationName As String = String.Empty
    Friend _OrganizationUnitName As String = String.Empty

    ''' <summary>
    ''' Application-layer objects for the unit and the organization; they are Nothing until assigned
    ''' from elsewhere in the assembly, so OrganizationUnitInfo and OrganizationInfo can return
    ''' Nothing.
    ''' </summary>
    Friend _OrganizationUnitInfo As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    Friend _OrganizationInfo As CALNENIX.API.ApplicationInfo.IApplicationOrganization

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to a collection but starts without any row
    ''' data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow inside its collection, which is how loaded rows
    ''' become members.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the ISerializable pattern; the base class restores
    ''' all state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
      ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection class that holds these members, so the base class can tell which
    ''' container type goes with this item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(PersonaSecurityOrganizationMembers)
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the USER_ID column from the PSM_ORG_UNIT_MBR table.
    ''' </summary>
    Public Overridable Property UserId() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.UserId
      Get
        ' The property name string must match the name the collection's schema uses for this
        ' column; a typo would not be caught by the compiler.
        Return Me.Getter("UserId")
      End Get
      Set(ByVal value As String)
        Me.Setter("UserId", value)
      End Set
    End Property

    ''' <summary>
    ''' This value property displays the ORG_ID column from the PSM_ORG_UNIT_MBR table.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationId
      Get
        Return Me.Getter("OrganizationId")
      End Get
      Set(ByVal value As String)
        Me.Setter("OrganizationId", value)
      End Set
    End Property

    ''' <summary>
    ''' This value property displays the ORG_UNIT column from the PSM_ORG_UNIT_MBR table.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationUnitId
      Get
        Return Me.Getter("OrganizationUnitId")
      End Get
      Set(ByVal value As String)
        Me.Setter("OrganizationUnitId", value)
      End Set
    End Property

    ''' <summary>
    ''' This value property displays the ADDOPER column.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.AddedBy
      Get
        ' Audit columns are exposed read-only here, so callers cannot set who added or changed the
        ' row through this interface.
        Return Me.Getter("AddedBy")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the ADDDATE column.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.AddedOn
      Get
        Return Me.Getter("AddedOn")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the MODOPER column.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.ChangedBy
      Get
        Return Me.Getter("ChangedBy")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the MODDATE column.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.ChangedOn
      Get
        Return Me.Getter("ChangedOn")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the CONCURRENCY_ID column.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.ConcurrencyId
      Get
        ' Read-only concurrency value kept with the row; it has no setter here.
        Return Me.Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' This list property displays the member groups.
    ''' </summary>
    Public Overridable ReadOnly Property MemberGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.MemberGroups
      Get
        ' Related lists come from the same Getter as plain values, so the base decides how the
        ' list is built; the CType fails at run time if the stored object does not implement the
        ' list interface.
        Return CType(Me.Getter("MemberGroups"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
      End Get
    End Property

    ''' <summary>
    ''' This list property displays the member personas.
    ''' </summary>
    Public Overridable ReadOnly Property MemberPersonas() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.MemberPersonas
      Get
        Return CType(Me.Getter("MemberPersonas"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the DEFAULT_FLAG column from the PSM_ORG_UNIT_MBR table.
    ''' </summary>
    Public Overridable Property DefaultFlag() As Boolean Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.DefaultFlag
      Get
        Return Me.Getter("DefaultFlag")
      End Get
      Set(ByVal value As Boolean)
        Me.Setter("DefaultFlag", value)
      End Set
    End Property


    ''' <summary>
    ''' All groups
    ''' </summary>
    Public Overridable ReadOnly Property AllGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.AllGroups
      Get
        ' Unlike MemberGroups, this returns the full groups collection type rather than the member
        ' list type.
        Return CType(Me.Getter("AllGroups"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
      End Get
    End Property

    ''' <summary>
    ''' All personas
    ''' </summary>
    Public Overridable ReadOnly Property AllPersonas() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.AllPersonas
      Get
        Return CType(Me.Getter("AllPersonas"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas)
      End Get
    End Property


    ''' <summary>
    ''' This string property displays the Organization name
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationName() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationName
      Get
        ' Reads the Friend field directly rather than going through Getter, so this value is not
        ' tracked as a column of the row.
        Return Me._OrganizationName
      End Get
    End Property


    ''' <summary>
    ''' This string property displays the Organization Unit name
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationUnitName() As String Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationUnitName
      Get
        Return Me._OrganizationUnitName
      End Get
    End Property

    ''' <summary>
    ''' User Info
    ''' </summary>
    Public Overridable ReadOnly Property UserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.UserInfo
      Get
        Return CType(Me.Getter("UserInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
      End Get
    End Property

    ''' <summary>
    ''' Organization Unit Info which is the APPLICATION_INFO object
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationUnitInfo
      Get
        ' Returns the stored application object as is, or Nothing if it was never assigned.
        Return Me._OrganizationUnitInfo
      End Get
    End Property


    ''' <summary>
    ''' Organization Info which is the APPLICATION_INFO object
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.OrganizationInfo
      Get
        Return Me._OrganizationInfo
      End Get
    End Property


    Public Overridable Function GetAssignedApplications(ByVal ApplicationType As String, Optional ByVal ForceFill As Boolean = False) As DataTable Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.GetAssignedApplications
      Throw New NotImplementedException(" GetAssignedApplications is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetAssignedAccessPoints(Optional ByVal ForceFill As Boolean = False) As DataTable Implements API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember.GetAssignedAccessPoints
      Throw New NotImplementedException(" GetAssignedAccessPoints is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The upper bound is 8, so the array holds nine names, one for each column-backed property;
      ' list properties and Friend-field properties are left out.
      Dim propertyNames(8) As String
      propertyNames(0) = "UserId"
      propertyNames(1) = "OrganizationId"
      propertyNames(2) = "OrganizationUnitId"
      propertyNames(3) = "AddedBy"
      propertyNames(4) = "AddedOn"
      propertyNames(5) = "ChangedBy"
      propertyNames(6) = "ChangedOn"
      propertyNames(7) = "ConcurrencyId"
      propertyNames(8) = "DefaultFlag"

      ' A single-element filter array holding BindableAttribute(True).
      Dim attributes(0) As System.Attribute
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Looks up the concrete type that App maps to the member interface and asks the type cache
      ' for its properties, passing the bindable filter.
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember)), attributes)
      ' PropertyDescriptorCollection.Sort with a name array places these nine properties first, in
      ' array order, and any remaining properties after them in alphabetical order.
      Return pdc.Sort(propertyNames)
    End Function


  End Class

End Namespace
