Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo

  ''' <summary>
  ''' Summary description for WebPwfParameter.
  ''' </summary>
  <Serializable(), _
   Description("Web Pwf Parameter")> _
  Public Class WebPwfParameter
    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.IWebPwfParameter

#Region " Factory Methods "

    Public Sub New()

      MyBase.New()
    End Sub ' New

    Public Sub New(ByVal Container As IBusinessObjectCollection)

      MyBase.New(Container)
    End Sub ' New

    ' Constructor with ability to set container directly
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

      MyBase.New(Container, Row)
    End Sub ' New

    ' Constructor to build a new virtual base object from a schema
    Public Sub New(ByVal Schema As ISchema)

      MyBase.New(Schema)
    End Sub ' New

    ' Support for deserializing
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)
    End Sub ' New

#End Region

#Region " Initialization "

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This links the item to WebPwfParameters as its collection type.
        Return GetType(WebPwfParameters)
      End Get
    End Property ' ContainerType

#End Region

#Region " Object Properties "

    ''' <summary>
    ''' Parameter Id
    ''' </summary>
    Public Overridable Property ParameterId() As Int64 Implements CALNENIX.API.WebInfo.IWebPwfParameter.ParameterId
      Get
        ' Getter and Setter are keyed by the schema property name, so a renamed property must keep
        ' this string in step with InitializeSchema. The value is converted to Int64 implicitly
        ' under Option Strict Off.
        Return Getter("ParameterId")
      End Get
      Set(ByVal Value As Int64)
        Setter("ParameterId", Value)
      End Set
    End Property ' ParameterId


    ''' <summary>
    ''' Parameter Name
    ''' </summary>
    ''' <remarks>
    ''' Property names should match those in the Schema for the object.
    ''' </remarks>

    Public Overridable Property ParameterName() As String Implements CALNENIX.API.WebInfo.IWebPwfParameter.ParameterName
      Get
        Return Getter("ParameterName")
      End Get
      Set(ByVal Value As String)
        Setter("ParameterName", Value)
      End Set
    End Property ' ParameterName



    ''' <summary>
    ''' Parameter Value
    ''' </summary>
    ''' <remarks>
    ''' Property names should match those in the Schema for the object.
    ''' </remarks>

    Public Overridable Property ParameterValue() As String Implements CALNENIX.API.WebInfo.IWebPwfParameter.ParameterValue
      Get
        Return Getter("ParameterValue")
      End Get
      Set(ByVal Value As String)
        Setter("ParameterValue", Value)
      End Set
    End Property ' ParameterValue



    ''' <summary>
    ''' Parameter Description
    ''' </summary>
    Public Overridable Property ParameterDescription() As String Implements CALNENIX.API.WebInfo.IWebPwfParameter.ParameterDescription
      Get
        Return Getter("ParameterDescription")
      End Get
      Set(ByVal Value As String)
        Setter("ParameterDescription", Value)
      End Set
    End Property ' ParameterDescription


    ''' <summary>
    ''' Added By
    ''' </summary>

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.WebInfo.IWebPwfParameter.AddedBy
      Get
        ' This class has no setter for the audit fields, so callers can only read them.
        Return Getter("AddedBy")
      End Get
    End Property ' AddedBy


    ''' <summary>
    ''' Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.WebInfo.IWebPwfParameter.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property ' AddedOn


    ''' <summary>
    ''' Changed By
    ''' </summary>

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.WebInfo.IWebPwfParameter.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property ' ChangedBy


    ''' <summary>
    ''' Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.WebInfo.IWebPwfParameter.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property ' ChangedOn


    ''' <summary>
    ''' make sure object hasn't changed since last time we viewed it
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.WebInfo.IWebPwfParameter.ConcurrencyId
      Get
        ' ConcurrencyId is read-only here. Callers cannot change it through this object.
        Return Getter("ConcurrencyId")
      End Get
    End Property ' ConcurrencyId


    ''' <summary>
    ''' System Flag
    ''' </summary>
    Public Overridable Property SystemFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebPwfParameter.SystemFlag
      Get
        ' The stored value is converted implicitly to Boolean under Option Strict Off.
        Return Getter("SystemFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("SystemFlag", Value)
      End Set
    End Property ' SystemFlag


#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Get all property descriptors that make up the schema of this object. Used for data grid and object panels
    ''' </summary>
    ''' <returns>Collection describing each of the properties in this object</returns>
    ''' <remarks>This is the primary (only) method used by the data grid to display its column headers. It does
    ''' so by examining each property descriptor and extracting the caption property.</remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim aDescriptors As PropertyDescriptorCollection
      ' A bound of 9 gives 10 slots, one for each schema property. Adding a property means raising
      ' the bound and adding its name.
      Dim aOrderedColumns(9) As String
      Dim aAttributes(0) As System.Attribute

      aOrderedColumns(0) = "ParameterId"
      aOrderedColumns(1) = "ParameterName"
      aOrderedColumns(2) = "ParameterValue"
      aOrderedColumns(3) = "ParameterDescription"
      aOrderedColumns(4) = "AddedBy"
      aOrderedColumns(5) = "AddedOn"
      aOrderedColumns(6) = "ChangedBy"
      aOrderedColumns(7) = "ChangedOn"
      aOrderedColumns(8) = "ConcurrencyId"
      aOrderedColumns(9) = "SystemFlag"

      ' Only properties marked Bindable(True) are returned.
      aAttributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Descriptors are read from the type App maps to the interface, which may differ from
      ' WebPwfParameter.
      aDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebPwfParameter)), aAttributes)

      ' The grid shows columns in this order, starting with ParameterId and ending with
      ' SystemFlag.
      Return aDescriptors.Sort(aOrderedColumns)

    End Function

#End Region


  End Class ' WebPwfParameter


End Namespace
