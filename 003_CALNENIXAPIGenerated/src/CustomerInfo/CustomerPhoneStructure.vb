' Holds one phone-format entry for customer data: country code, field name, prefix and suffix,
' minimum and maximum length, format and an availability flag, plus read-only audit and
' concurrency values. Every property reads and writes through the base class's Getter and Setter.
' Each call is keyed by a string that has to match the property's name. The constructors only
' forward to the base, which may receive an owning collection, a data row, a schema or
' serialization data. ContainerType names CustomerPhoneStructures as the holding collection, and
' the shared PropertyDescriptors returns the bindable properties in a fixed order.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.DataHelpers
Imports CALNENIX.Enumerations
Imports CALNENIX.ErrorCodes

Namespace CustomerInfo

  ''' <summary>
  ''' Serializable works together with the (SerializationInfo, StreamingContext) constructor below,
  ''' and the Description text is what component designers read for the type.
  ''' </summary>
  <Serializable()> _
  <Description("Customer Phone Structure")> _
  Public Class CustomerPhoneStructure 
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructure
		  

    Public Sub New()
      MyBase.New()
    End Sub
  
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object is tied to its container without a data row
      ' supplied at construction.
      MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
 
    ''' <summary>
    ''' Has the signature that .NET serialization calls when rebuilding an ISerializable type, so
    ''' deleting it would stop instances of this subclass from deserializing through that path.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Has to stay in step with the collection class that actually holds these objects.
				Return GetType(CustomerPhoneStructures)
			End Get
		End Property
            
  
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   This value property displays the country code.  </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property CountryCode() As String Implements ICustomerPhoneStructure.CountryCode
      Get
        ' CStr turns a Nothing from Getter into an empty string, but a DBNull value would throw
        ' InvalidCastException.
        Return CStr(Getter("CountryCode"))
      End Get
      Set(ByVal Value As String)
        Setter("CountryCode", Value)
      End Set
    End Property
    
    Public Overridable Property FieldName() As String Implements ICustomerPhoneStructure.FieldName
      Get
        Return CStr(Getter("FieldName"))
      End Get
      Set(ByVal Value As String)
        Setter("FieldName", Value)
      End Set
    End Property
    
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   This value property displays the Prefix.  </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property Prefix() As String Implements ICustomerPhoneStructure.Prefix
      Get
        Return CStr(Getter("Prefix"))
      End Get
      Set(ByVal Value As String)
        Setter("Prefix", Value)
      End Set
    End Property
    
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   This value property displays the Suffix.  </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property Suffix() As String Implements ICustomerPhoneStructure.Suffix
      Get
        Return CStr(Getter("Suffix"))
      End Get
      Set(ByVal Value As String)
        Setter("Suffix", Value)
      End Set
    End Property
    
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   This value property displays the maximum length of the phone.  </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property MaxLength() As Integer Implements ICustomerPhoneStructure.MaxLength
      Get
        ' CInt turns a Nothing into 0, so an unset MaxLength reads as 0 instead of failing.
        Return CInt(Getter("MaxLength"))
      End Get
      Set(ByVal Value As Integer)
        Setter("MaxLength", Value)
      End Set
    End Property
    
    Public Overridable Property Format() As String Implements ICustomerPhoneStructure.Format
      Get
        Return CStr(Getter("Format"))
      End Get
      Set(ByVal Value As String)
        Setter("Format", Value)
      End Set
    End Property
    
    Public Overridable Property AvailableFlag() As Boolean Implements ICustomerPhoneStructure.AvailableFlag
      Get
        ' CBool of Nothing yields False, so an unset flag reads as not available.
        Return CBool(Getter("AvailableFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("AvailableFlag", Value)
      End Set
    End Property
    
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This property displays the name of the person who created the record. </summary>
    ''' --------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerPhoneStructure.AddedBy
      Get
        ' There is no Setter, so this audit value can only come from data the base loaded.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property
  
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This property displays the date the record was created. </summary>
    ''' --------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerPhoneStructure.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property
  
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This property displays the name of the person who last modified the record. </summary>
    ''' --------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerPhoneStructure.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property
  
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This property displays the date the record was last modified. </summary>
    ''' --------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerPhoneStructure.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property
  
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    '''   This property displays the concurrency ID. </summary>
    ''' --------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerPhoneStructure.ConcurrencyId
      Get
        ' CLng keeps the full 64-bit range of the stored concurrency value.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property
  
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   This value property displays the minimum length that phone must be.  </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property MinLength() As Integer Implements ICustomerPhoneStructure.MinLength
      Get
        Return CInt(Getter("MinLength"))
      End Get
      Set(ByVal Value As Integer)
        Setter("MinLength", Value)
      End Set
    End Property
    ''' <summary>
    ''' Declared Shared so callers such as CustomerPostalMaps.PropertyDescriptors can find it by
    ''' reflection and invoke it without an instance.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' The order of these 13 names sets the result order.
      ' PropertyDescriptorCollection.Sort(String()) puts the named properties first, in this
      ' sequence, and sorts any others alphabetically after them.
      Dim Names() As String = New String() {
        "CountryCode",
        "FieldName",
        "Prefix",
        "Suffix",
        "MaxLength",
        "Format",
        "AvailableFlag",
        "AddedBy",
        "AddedOn",
        "ChangedBy",
        "ChangedOn",
        "ConcurrencyId",
        "MinLength"}

      ' Passes a Bindable(True) filter to the lookup, so a new property needs that attribute as
      ' well as an entry in Names to appear here in order.
      Dim attributes() As Attribute = New Attribute() { new BindableAttribute(True)      }
      ' Describes the concrete type registered for ICustomerPhoneStructure through
      ' App.GetAPITypeForInterface, which need not be this class.
      Dim props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerPhoneStructure)), attributes)
      Return props.Sort(Names)

    End Function

  End Class

End Namespace
