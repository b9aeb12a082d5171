' Wraps one audit master/detail table row as a business object, reading and writing each field by
' name through the base Getter and Setter and converting the raw value with CStr, CDate or CLng.
' TableName, DetailTable and Caption can be written, while the added/changed audit fields and
' ConcurrencyId are read-only here. ContainerType links the item to its collection class, and the
' shared PropertyDescriptors gives data binding a fixed property order.
Option Strict Off
Option Explicit On

Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

  <Serializable()> _
  <System.ComponentModel.Description("Audit Master Detail Table")> _
  Public Class AuditMasterDetailTable
    Inherits BusinessObject
        Implements IAuditMasterDetailTable


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
    MyBase.new(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

    ''' <summary>
    ''' Names the collection class that holds these items, so the base class can find its matching
    ''' list type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(AuditMasterDetailTables)
    End Get
    End Property
    
  Public Overridable Property TableName As String
    Get
      Return CStr(me.Getter("TableName"))
    End Get
    Set (value As String)
      me.Setter("TableName", value)
    End Set
  End Property
    	
  Public Overridable Property DetailTable As String
    Get
      Return CStr(me.Getter("DetailTable"))
    End Get
    Set (value As String)
      me.Setter("DetailTable", value)
    End Set
  End Property
    	
  Public Overridable Property Caption As String
    Get
      Return CStr(me.Getter("Caption"))
    End Get
    Set (value As String)
      me.Setter("Caption", value)
    End Set
  End Property
    	
  Public Overridable ReadOnly Property AddedBy As String
    Get
      Return CStr(me.Getter("AddedBy"))
    End Get
  End Property
    	
  Public Overridable ReadOnly Property AddedOn As Date
    Get
      ' CDate needs the stored value to be a Date or a string that parses as one, or the
      ' conversion throws.
      Return CDate(me.Getter("AddedOn"))
    End Get
  End Property
    	
  Public Overridable ReadOnly Property ChangedBy As String
    Get
      Return CStr(me.Getter("ChangedBy"))
    End Get
  End Property
    	
  Public Overridable ReadOnly Property ChangedOn As Date
    Get
      Return CDate(me.Getter("ChangedOn"))
    End Get
  End Property
    	
  Public Overridable ReadOnly Property ConcurrencyId As Long
    Get
      ' CLng rounds a fractional value to the nearest whole number and throws if the value is
      ' outside the Long range.
      Return CLng(me.Getter("ConcurrencyId"))
    End Get
  End Property
    	
    
    ''' <summary>
    ''' Gets the bindable descriptors of the concrete type registered for IAuditMasterDetailTable,
    ''' then sorts them by the array below: named properties come first in that order and any others
    ''' follow alphabetically.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A VB array bound of 7 gives eight slots, indexes 0 to 7, one for each property.
        Dim properties(7) As String   
properties(0) = "TableName" 
properties(1) = "DetailTable" 
properties(2) = "Caption" 
properties(3) = "AddedBy" 
properties(4) = "AddedOn" 
properties(5) = "ChangedBy" 
properties(6) = "ChangedOn" 
properties(7) = "ConcurrencyId" 
    Dim propertyDescriptor As System.ComponentModel.PropertyDescriptorCollection
      Dim Attributes(0) As Attribute
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Passes the Bindable(True) attribute as the filter, so only properties that carry it are
      ' returned before sorting.
      propertyDescriptor = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAuditMasterDetailTable)), attributes)
      Return propertyDescriptor.Sort(properties)
      
    End Function
  End Class

End Namespace
