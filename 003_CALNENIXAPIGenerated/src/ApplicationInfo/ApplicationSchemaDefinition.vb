' Represents one schema definition record as a bindable business object whose typed properties
' read and write named values through the inherited Getter and Setter. The constructors hand
' container, row, schema or serialization data straight to BusinessObject. ContainerType tells the
' base which collection class holds these objects. The shared PropertyDescriptors method gives
' data binding a fixed column order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
<Serializable()> _
<Description("Application Schema Definition")> _
Public Class ApplicationSchemaDefinition
  Inherits BusinessObject
  Implements CALNENIX.API.ApplicationInfo.IApplicationSchemaDefinition

#Region " Constructors "

 Public Sub New()
    Call MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing for the row, so the object joins the container without being bound to an
  ''' existing DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

   Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

 ''' <summary>
 ''' Has the signature the runtime uses to rebuild a serialized object; the base restores all state.
 ''' </summary>
 Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
   MyBase.New(info, context)
  End Sub

#End Region


#Region "Overrides"

 ''' <summary>
 ''' Reports the ApplicationSchemaDefinitions collection type, so the base can relate this object to
 ''' its container class.
 ''' </summary>
 Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(ApplicationSchemaDefinitions)
    End Get
  End Property

#End Region

#Region " Properties "

  ''' <summary>
  ''' The key passed to Getter and Setter is the field name, so renaming the property alone leaves
  ''' the stored name unchanged.
  ''' </summary>
  Public Overridable Property ObjectName() As String Implements IApplicationSchemaDefinition.ObjectName
    Get
      Return CStr(Getter("ObjectName"))
    End Get
    Set(ByVal Value As String)
     Setter("ObjectName", Value)
    End Set
  End Property

  Public Overridable Property ObjectType() As String Implements IApplicationSchemaDefinition.ObjectType
    Get
      Return CStr(Getter("ObjectType"))
    End Get
    Set(ByVal Value As String)
     Setter("ObjectType", Value)
    End Set
  End Property

  Public Overridable Property ObjectDescription() As String Implements IApplicationSchemaDefinition.ObjectDescription
    Get
      Return CStr(Getter("ObjectDescription"))
    End Get
    Set(ByVal Value As String)
     Setter("ObjectDescription", Value)
    End Set
  End Property

  Public Overridable Property Purpose() As String Implements IApplicationSchemaDefinition.Purpose
    Get
      Return CStr(Getter("Purpose"))
    End Get
    Set(ByVal Value As String)
     Setter("Purpose", Value)
    End Set
  End Property

  Public Overridable Property UsedByModules() As String Implements IApplicationSchemaDefinition.UsedByModules
    Get
      Return CStr(Getter("UsedByModules"))
    End Get
    Set(ByVal Value As String)
     Setter("UsedByModules", Value)
    End Set
  End Property

  ''' <summary>
  ''' CBool turns whatever Getter returns into a Boolean, so the stored value must be convertible.
  ''' </summary>
  Public Overridable Property CustomFlag() As Boolean Implements IApplicationSchemaDefinition.CustomFlag
    Get
      Return CBool(Getter("CustomFlag"))
    End Get
    Set(ByVal Value As Boolean)
     Setter("CustomFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit fields have no setter, so callers can only read them and the base supplies their
  ''' values.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationSchemaDefinition.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationSchemaDefinition.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationSchemaDefinition.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationSchemaDefinition.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  ''' <summary>
  ''' Read-only, so callers can see the stored ConcurrencyId but cannot change it.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationSchemaDefinition.ConcurrencyId
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property


#End Region


#Region "PropertyDescriptors"
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    ' This single BindableAttribute(True) is passed to GetProperties as the attribute argument.
    Dim a(0) As Attribute
    ' VB array bounds are inclusive, so sorted(10) holds eleven names, indices 0 through 10.
    Dim sorted(10) As String
    a(0) = New BindableAttribute(True)
    sorted(0) = "ObjectName"
    sorted(1) = "ObjectType"
    sorted(2) = "ObjectDescription"
    sorted(3) = "Purpose"
    sorted(4) = "UsedByModules"
    sorted(5) = "CustomFlag"
    sorted(6) = "AddedBy"
    sorted(7) = "AddedOn"
    sorted(8) = "ChangedBy"
    sorted(9) = "ChangedOn"
    sorted(10) = "ConcurrencyId"

   ' Finds the API type registered for the interface, then Sort puts the named descriptors first
   ' in the array's order and sorts any others alphabetically after them.
   Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSchemaDefinition)), a).Sort(sorted)

  End Function
#End Region

End Class
End Namespace
