' Exposes one security application operation record as typed properties over the base business
' object. Each property reads and writes its value through the inherited Getter and Setter, using
' a string key equal to the Name of a property entry in the schema that
' SecurityApplicationOperations builds. ContainerType ties each item to that collection type. Six
' properties are writable, while the audit fields, ConcurrencyId and the GroupPrivileges list are
' exposed read-only. The shared PropertyDescriptors method hands data binding the bindable
' properties in a fixed column order.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Common
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace SecurityInfo

<Serializable(), Description("Security Application Operation")> _
Public Class SecurityApplicationOperation
  Inherits BusinessObject
  Implements ISecurityApplicationOperation

#Region " Constructors "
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

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region
  ''' <summary>
  ''' Reports SecurityApplicationOperations as the owning collection type; that class's
  ''' InitializeSchema defines the property names used as Getter and Setter keys here.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(SecurityApplicationOperations)
    End Get
  End Property

  ''' <summary>
  ''' Each string key passed to Getter and Setter must match the schema property Name exactly,
  ''' because a misspelled key is only a string and the compiler cannot catch it.
  ''' </summary>
  Public Overridable Property Application() As String Implements ISecurityApplicationOperation.Application
    Get
      Return CType(Getter("Application"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Application", Value)
    End Set
  End Property

  Public Overridable Property TabLevel1() As String Implements ISecurityApplicationOperation.TabLevel1
    Get
      Return CType(Getter("TabLevel1"), String)
    End Get
    Set(ByVal Value As String)
      Setter("TabLevel1", Value)
    End Set
  End Property

  Public Overridable Property TabLevel2() As String Implements ISecurityApplicationOperation.TabLevel2
    Get
      Return CType(Getter("TabLevel2"), String)
    End Get
    Set(ByVal Value As String)
      Setter("TabLevel2", Value)
    End Set
  End Property

  Public Overridable Property TabLevel3() As String Implements ISecurityApplicationOperation.TabLevel3
    Get
      Return CType(Getter("TabLevel3"), String)
    End Get
    Set(ByVal Value As String)
      Setter("TabLevel3", Value)
    End Set
  End Property

  Public Overridable Property Operation() As String Implements ISecurityApplicationOperation.Operation
    Get
      Return CType(Getter("Operation"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Operation", Value)
    End Set
  End Property

  Public Overridable Property OperationDescription() As String Implements ISecurityApplicationOperation.OperationDescription
    Get
      Return CType(Getter("OperationDescription"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OperationDescription", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit properties, ConcurrencyId and GroupPrivileges have no Set accessor, so callers
  ''' cannot change them through this class or its interface.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements ISecurityApplicationOperation.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements ISecurityApplicationOperation.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements ISecurityApplicationOperation.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements ISecurityApplicationOperation.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISecurityApplicationOperation.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' GroupPrivileges is declared in the schema as a list property with no column, related to this
  ''' record through the five key fields.
  ''' </summary>
  Public Overridable ReadOnly Property GroupPrivileges() As ISecurityGroupPrivileges Implements ISecurityApplicationOperation.GroupPrivileges
    Get
      Return CType(Getter("GroupPrivileges"), ISecurityGroupPrivileges)
    End Get
  End Property

#Region " Shared PropertyDescriptors "
  ''' <summary>
  ''' Collects the properties marked BindableAttribute(True) from the type that App maps to the
  ''' interface, then sorts them by the names in props. Per PropertyDescriptorCollection.Sort, any
  ''' descriptor not named in props follows the named ones in alphabetical order.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim props() As String = {"Application", "TabLevel1", "TabLevel2", "TabLevel3", "Operation", "OperationDescription", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
    Dim attrs() As Attribute = New Attribute() {New BindableAttribute(True)}
    ' Descriptors come from the type App resolves for ISecurityApplicationOperation, which is not
    ' necessarily this class.
    Dim collPropertyDescriptors As PropertyDescriptorCollection =
      App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISecurityApplicationOperation)), attrs)
    Return collPropertyDescriptors.Sort(props)
  End Function
#End Region
End Class
End Namespace
