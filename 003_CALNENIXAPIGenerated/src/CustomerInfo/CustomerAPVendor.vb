' Wraps one customer AP vendor record as a business object whose typed properties read and write
' named values through the base class Getter and Setter, rather than through fields of its own.
' The constructors hand a container collection, a data row, a schema or serialization data
' straight to BusinessObject. ContainerType names CustomerAPVendors as the collection type for
' these objects. The shared PropertyDescriptors function returns the bindable properties of
' whatever API type is mapped to ICustomerAPVendor, ordered by a fixed name list. AddedBy,
' AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so this class gives callers
' no way to set them.
Option Strict On
Option Explicit On


Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared


Namespace CustomerInfo
<Description("Customer AP Vendor"), System.Serializable()> _
Public Class CustomerAPVendor
  Inherits BusinessObject
  Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor


  Public Sub New()
    MyBase.New()
  End Sub


  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Same as the two-argument form, with Nothing passed as the row.
    MyBase.New(Container, Nothing)
  End Sub


  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub


  ''' <summary>
  ''' For deserialization.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Reports CustomerAPVendors as the collection type that holds objects of this class.
      Return GetType(CustomerAPVendors)
    End Get
  End Property


        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.MasterCustomerId


            Get
                ' Each key string must match the one its Setter uses and the entry in the Names
                ' list below, or reads, writes and descriptor ordering would refer to different
                ' names.
                Return CType(Getter("MasterCustomerId"), String)
            End Get


            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set


        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.SubCustomerId


            Get
                ' If Getter returns Nothing, CType yields 0 here; a value that cannot convert to
                ' Integer raises InvalidCastException.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get


            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set


        End Property

        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.OrganizationId


            Get
                Return CType(Getter("OrganizationId"), String)
            End Get


            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set


        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.OrganizationUnitId


            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get


            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set


        End Property

        Public Overridable Property VendorNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.VendorNumber


            Get
                Return CType(Getter("VendorNumber"), String)
            End Get


            Set(ByVal Value As String)
                Setter("VendorNumber", Value)
            End Set


        End Property

        Public Overridable Property VendorSiteId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.VendorSiteId


            Get
                ' As with the Integer property, Nothing converts to 0 and a value that cannot
                ' become Long throws.
                Return CType(Getter("VendorSiteId"), Long)
            End Get


            Set(ByVal Value As Long)
                Setter("VendorSiteId", Value)
            End Set


        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.AddedBy


            Get
                Return CType(Getter("AddedBy"), String)
            End Get


        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.AddedOn


            Get
                ' A Nothing from Getter becomes Date.MinValue rather than an error.
                Return CType(Getter("AddedOn"), Date)
            End Get


        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.ChangedBy


            Get
                Return CType(Getter("ChangedBy"), String)
            End Get


        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.ChangedOn


            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get


        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerAPVendor.ConcurrencyId


            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get


        End Property

    ''' <summary>
    ''' Shadows hides any base member of the same name, so the call only reaches this version
    ''' through the CustomerAPVendor type itself.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Gives the order passed to Sort; a new property needs a matching entry here to take part in
      ' that ordering.
      Dim Names() As String = {
        "MasterCustomerId", "SubCustomerId", "OrganizationId", "OrganizationUnitId", "VendorNumber", 
        "VendorSiteId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", 
        "ConcurrencyId"}

      ' Passed as the attribute filter, requesting only properties marked Bindable(True).
      Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}



      ' Resolves the API type mapped to the interface before reading its properties, rather than
      ' reading them from this class directly.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAPVendor)), attributes).Sort(Names)


    End Function


  End Class

End Namespace
