' Represents one customer alias row as a business object. Each property reads and writes a named
' field through the base class Getter and Setter, so these field names must match the names that
' CustomerAliases.InitializeSchema gives the schema. ContainerType ties each instance to the
' CustomerAliases collection. The constructors only forward to BusinessObject, covering creation
' from a collection with or without a data row, from a schema, or during deserialization. The
' audit and concurrency properties have no setters, and the shared PropertyDescriptors supplies
' bindable properties in a fixed order for data binding.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace CustomerInfo

  <Serializable(), Description("Customer Alias")> _
  Public Class CustomerAlias
    Inherits BusinessObject
    Implements ICustomerAlias

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so this call attaches the object to the collection without any
      ' backing data row.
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

#Region "Framework-Maintained Properties"

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Names the collection type that holds this object, while CustomerAliases in turn maps its
        ' item interface back to an API type.
        Return GetType(CustomerAliases)
      End Get
    End Property

#End Region

#Region "Attribute Properties"

    Public Overridable Property MasterCustomerId As String Implements ICustomerAlias.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(value As String)
        Setter("MasterCustomerId", value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements ICustomerAlias.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
      Set(value As Integer)
        Setter("SubCustomerId", value)
      End Set
    End Property

    Public Overridable Property CustomerAliasSeq As Integer Implements ICustomerAlias.CustomerAliasSeq
      Get
        Return CType(Getter("CustomerAliasSeq"), Integer)
      End Get
      Set(value As Integer)
        Setter("CustomerAliasSeq", value)
      End Set
    End Property

    Public Overridable Property SearchName As String Implements ICustomerAlias.SearchName
      Get
        Return CType(Getter("SearchName"), String)
      End Get
      Set(value As String)
        Setter("SearchName", value)
      End Set
    End Property

    Public Overridable Property AliasCode As ICode Implements ICustomerAlias.AliasCode
      Get
        Return CType(Getter("AliasCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("AliasCode", value)
      End Set
    End Property

    Public Property AliasCodeString As String Implements ICustomerAlias.AliasCodeString
      Get
        ' Reads the same AliasCode field as the AliasCode property, but this overload with True is
        ' cast to String, giving a text form of the code instead of the ICode object.
        Return CType(Getter("AliasCode", True), String)
      End Get
      Set(value As String)
        ' Resolves the text through the List reached from the current AliasCode, then assigns the
        ' resulting code object through the AliasCode property, so any override of that setter
        ' still runs.
        AliasCode = AliasCode.List(value).ToCodeObject()
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerAlias.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerAlias.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerAlias.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerAlias.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements ICustomerAlias.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

#Region "Parent Properties"

    Public Overridable ReadOnly Property Customer As ICustomer Implements ICustomerAlias.Customer
      Get
        Return CType(Getter("Customer"), ICustomer)
      End Get
    End Property

#End Region

#Region "Schema"

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      ' The single attribute in atts limits the result to properties marked Bindable(True).
      Dim atts(0) As Attribute : atts(0) = New BindableAttribute(True)
      Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerAlias)), atts)
      ' Sort puts the listed names first in this order and places any other bindable properties
      ' after them in name order, so a new property missing from this list still appears, but at
      ' the end.
      Return props.Sort(New String() {"MasterCustomerId", "SubCustomerId", "CustomerAliasSeq", "SearchName", "AliasCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})
    End Function

#End Region

  End Class

End Namespace
