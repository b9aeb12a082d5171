Imports System
Imports System.Data

Imports API = CALNENIX.API
Imports Core = CALNENIX.API.Core
Imports System.ComponentModel
Imports Enums = CALNENIX.Enumerations

Namespace CustomerInfo

''' <summary>
''' Customer Facility Hotel Room Type
''' </summary>
<Serializable(), Description("Customer Facility Hotel Room Type")> _
Partial Public Class CustomerFacilityHotelRoomType
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType

#Region "Constructors"
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
            ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
           ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerFacilityHotelRoomTypes)
        End Get
    End Property
    ''' <summary>
    ''' The FacilityID for this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property FacilityMasterCustomer As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.FacilityMasterCustomer
        Get
            Return CStr(Getter("FacilityMasterCustomer"))
        End Get
        Set(ByVal Value As String)
            Setter("FacilityMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' The FacilitySubID for this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property FacilitySubCustomer As Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.FacilitySubCustomer
        Get
            Return CInt(Getter("FacilitySubCustomer"))
        End Get
        Set(ByVal Value As Integer)
            Setter("FacilitySubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' The FacilityDescription for this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Description As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    ''' <summary>
    ''' Comments related to FacilityMasterCustomer and FacilitySubCustomer.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Comments As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The User Id who added this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' The date this object was added.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' The User Id who last changed this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' The date this object was last changed.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' The ConcurrencyId for this object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' The Hotel Room Type.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property HotelRoomType As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType.HotelRoomType
        Get
            Return CStr(Getter("HotelRoomType"))
        End Get
        Set(ByVal Value As String)
            Setter("HotelRoomType", Value)
        End Set
    End Property

#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Returns a PropertyDescriptorCollection that represents the properties of this object.  This method
    ''' may be overridden in partial classes that inherit from this class in order to leverage design-time binding with
    ''' the Microsoft Visual Studio data binding technology.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim Attributes() As Attribute = {New BindableAttribute(True)}
        Dim PropertyNames() As String = {"FacilityMasterCustomer", _
                             "FacilitySubCustomer", _
                             "Description", _
                             "Comments", _
                             "AddedBy", _
                             "AddedOn", _
                             "ChangedBy", _
                             "ChangedOn", _
                             "ConcurrencyId", _
                             "HotelRoomType"}

        Dim pdc As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType)), Attributes)
        Return pdc.Sort(PropertyNames)

    End Function

#End Region

End Class
End Namespace
