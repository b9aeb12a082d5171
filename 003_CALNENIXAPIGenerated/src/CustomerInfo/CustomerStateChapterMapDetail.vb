' Represents one detail row under a customer state chapter map. Its properties hold no fields of
' their own: each one reads and writes through the inherited Getter and Setter, keyed by property
' name. The state, mapped chapter code, master customer id and sub customer id can be set, while
' the audit fields and the concurrency id are read-only. Country is held as a code object, with a
' string view beside it. Two read-only properties reach the owning map and a customer record.
' PropertyDescriptors supplies the bindable properties in a fixed display order.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()> _
<Description("Customer State Chapter Map Detail")> _
Public Class CustomerStateChapterMapDetail
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail

#Region "Constuctors"
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


#Region "Public Overridables"
    ''' <summary>
    ''' Tells the base class which collection type stores these rows; the parent map's schema
    ''' declares an owned list of ICustomerStateChapterMapDetails joined on CountryCode and
    ''' StateCode.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerStateChapterMapDetails)
        End Get
    End Property
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' StateCode and CountryCode carry the same names as the parent map's relationship pairs, which
    ''' are set with ValuePropogationFlags.All.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable Property StateCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.StateCode
        Get
            Return CType(Getter("StateCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("StateCode", Value)
        End Set
    End Property

    <Bindable(True)>
    Public Overridable Property MappedChapterCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.MappedChapterCode
        Get
            Return CType(Getter("MappedChapterCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MappedChapterCode", Value)
        End Set
    End Property

    <Bindable(True)>
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    <Bindable(True)>
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property


    <Bindable(True)>
    Public Overridable Property [CountryCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.CountryCode
        Get
            Return CType(Getter("CountryCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Bindable(False) keeps this string twin of CountryCode from matching the Bindable(True)
    ''' filter that PropertyDescriptors passes, so bound views show only the code object.
    ''' </summary>
    <Bindable(False)>
    Public Property [CountryCodeString]() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.CountryCodeString
        Get
            ' Reads the same CountryCode entry as the code property, passing True as Getter's
            ' second argument, and casts the result to String.
            Return CType(Getter("CountryCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the string through the List of the current CountryCode object and stores
            ' the result by assigning to CountryCode, so the overridable setter runs rather than
            ' Setter directly.
            CountryCode = CountryCode.List(Value).ToCodeObject()
        End Set
    End Property


    ''' <summary>
    ''' Read-only link typed as the parent map interface; this class gives no way to assign it.
    ''' </summary>
    <Bindable(True)>
    Public Overridable ReadOnly Property [CustomerStateChapterMapInfo]() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.CustomerStateChapterMapInfo
        Get
            Return CType(Getter("CustomerStateChapterMapInfo"), CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)
        End Get
    End Property

    <Bindable(True)>
    Public Overridable ReadOnly Property [MapCustomerInfo]() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail.MapCustomerInfo
        Get
            Return CType(Getter("MapCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Shared Shadows hides the base method of the same name and returns the bindable properties of
    ''' the API type that App maps to ICustomerStateChapterMapDetail, ordered for display.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' pOrder(9) has ten slots, one per name below. Sort places CustomerStateChapterMapInfo and
        ' MapCustomerInfo, which are bindable but not named here, after these ten in alphabetical
        ' order.
        Dim pOrder(9) As String, pAttribs(0) As Attribute
        pOrder(0) = "StateCode"
        pOrder(1) = "MappedChapterCode"
        pOrder(2) = "MasterCustomerId"
        pOrder(3) = "SubCustomerId"
        pOrder(4) = "AddedBy"
        pOrder(5) = "AddedOn"
        pOrder(6) = "ChangedBy"
        pOrder(7) = "ChangedOn"
        pOrder(8) = "ConcurrencyId"
        pOrder(9) = "CountryCode"
        pAttribs(0) = New BindableAttribute(True)

        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        pdc = App.TypeCache.GetProperties(App.GetApiTypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetail)), pAttribs) 'get all properties for the current type
        ' PropertyDescriptorCollection.Sort returns a new sorted collection; pdc itself is not
        ' reordered.
        Return pdc.Sort(pOrder)
    End Function


End Class
End Namespace
