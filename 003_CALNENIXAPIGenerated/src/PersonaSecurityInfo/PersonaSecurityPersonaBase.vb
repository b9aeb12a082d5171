' Represents one persona security record as a business object, reading and writing each field
' through the base class's Getter and Setter by property name. Those names match the property
' names defined in the schema of PersonaSecurityPersonaBases, the container type named in
' ContainerType. The audit fields and ConcurrencyId are exposed only for reading, while the
' description, active flag and code can also be set. The shared PropertyDescriptors gives data
' binding the bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
<Serializable(), System.ComponentModel.Description("Persona Security Persona Base")>
Public Class PersonaSecurityPersonaBase 
  Inherits BusinessObject
  Implements IPersonaSecurityPersonaBase

#Region "Constructors"

     Public Sub New()
    MyBase.New()
  End Sub
  
     ''' <summary>
     ''' Passes Nothing for the row, so the object is tied to its container without backing data
     ''' supplied by the caller.
     ''' </summary>
     Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub
  
     Public Sub New(ByVal Container As IBusinessObjectCollection, Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub
  
     Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub


     Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region
  
#Region "Interface Maps"

''' <summary>
''' Links the item to the collection class whose InitializeSchema defines the names and columns used
''' by every Getter and Setter call below.
''' </summary>
Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(PersonaSecurityPersonaBases)
    End Get
End Property
  
 Public Overridable Property PersonaDescription() As String Implements IPersonaSecurityPersonaBase.PersonaDescription
    Get
      ' The key string must equal the schema property Name exactly, because lookups go by name and
      ' not by the column PERSONA_DESCR.
      Return CType(Getter("PersonaDescription"), String) 
    End Get
    Set(Value As String)
      Setter("PersonaDescription", Value)
    End Set
  End Property
   
 Public Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityPersonaBase.ActiveFlag
    Get
      Return CBool(Getter("ActiveFlag"))
    End Get
    Set(Value As Boolean)
      Setter("ActiveFlag", Value)
    End Set
  End Property
   
''' <summary>
''' The audit fields have no setter, so their values can only come from data loaded through Getter.
''' </summary>
Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityPersonaBase.AddedBy
  Get
    Return CType(Getter("AddedBy"), String)
  End Get
End Property
   
Public Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityPersonaBase.AddedOn
  Get
    Return CType(Getter("AddedOn"), Date)
  End Get
End Property
   
Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityPersonaBase.ChangedBy
  Get
    Return CType(Getter("ChangedBy"), String)
  End Get
End Property
   
Public Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityPersonaBase.ChangedOn
  Get
    Return CType(Getter("ChangedOn"), Date)
  End Get
End Property
   
Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityPersonaBase.ConcurrencyId
  Get
    ' CLng converts the stored value to Long, and the schema limits it to the range -999999999999
    ' to 999999999999.
    Return CLng(Getter("ConcurrencyId"))
  End Get
End Property
   
 ''' <summary>
 ''' The schema makes this key position 1 and marks it read-only on update, although the setter
 ''' itself has no check.
 ''' </summary>
 Public Overridable Property PersonaCode() As String Implements IPersonaSecurityPersonaBase.PersonaCode
    Get
      Return CType(Getter("PersonaCode"), String)
    End Get
    Set(Value As String)
      Setter("PersonaCode", Value)
    End Set
  End Property
   
  
#End Region

#Region "Property Descriptors"

     Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are upper indexes, so Attributes holds one element and Order holds eight,
    ' one for each property below.
    Dim Attributes(0) As Attribute
    Dim Order(7) As String
    
    Order(0) = "PersonaDescription"
    Order(1) = "ActiveFlag"
    Order(2) = "AddedBy"
    Order(3) = "AddedOn"
    Order(4) = "ChangedBy"
    Order(5) = "ChangedOn"
    Order(6) = "ConcurrencyId"
    Order(7) = "PersonaCode"
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)

    ' Only properties marked Bindable(True) on the API type registered for the interface are
    ' returned, and Sort(Order) puts them in the listed order.
    Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaBase)), Attributes)
    Return pdc.Sort(Order)
  End Function

#End Region
  
End Class

End Namespace
