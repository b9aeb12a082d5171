Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo
''' <summary>
''' A map row keyed by country and state. It owns its CustomerStateChapterMapDetails rows.
''' </summary>
<Serializable()> _
<Description("Customer State Chapter Map")> _
Public Class CustomerStateChapterMap
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap

#Region "Constuctors"
    ''' <summary>
    ''' Create a CustomerStateChapterMap object.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a CustomerStateChapterMap object bound to the specified bucket.
    ''' </summary>
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Create a CustomerStateChapterMap object and bind it to the passed BO Container and DataRow.  
    ''' Populate object from the passed DataRow.
    ''' </summary>
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Create a CustomerStateChapterMap object and bind it to the  passed scheme object.
    ''' </summary>
    ''' <param name="Schema">An ISchema implementation.</param>
    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


#Region "Public Overridables"
    ''' <summary>
    ''' Returns the Type object that corresponds to the collection/bucket 
    ''' in which this object is stored.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' This is the collection type that stores map rows, used to place this object in its
            ' container.
            Return GetType(CustomerStateChapterMaps)
        End Get
    End Property
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' This value property displays the State Code.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable Property StateCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.StateCode
        Get
            Return CType(Getter("StateCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("StateCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who created the record. 
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was created. 
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the name of the person who last modified the record. 
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the date the record was last modified. 
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This value property displays the concurrency ID. 
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' This code property displays the Country Code.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable Property [CountryCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.CountryCode
        Get
            Return CType(Getter("CountryCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' This code string property manages the state of the Country Code.
    ''' </summary>
    <Bindable(False)> _
    Public Property [CountryCodeString]() As String Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.CountryCodeString
        Get
            ' This reads the CountryCode field cast to String instead of ICode.
            Return CType(Getter("CountryCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The current CountryCode must already hold a code object, since its List resolves
            ' Value.
            CountryCode = CountryCode.List(Value).ToCodeObject()
        End Set
    End Property


    ''' <summary>
    ''' This list property displays the Customer State Chapter Map Details.
    ''' </summary>
    <Bindable(True)> _
    Public Overridable ReadOnly Property [CustomerStateChapterMapDetails]() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMap.CustomerStateChapterMapDetails
        Get
            ' The list is read-only, so details are added through the returned collection, not by
            ' replacing it.
            Return CType(Getter("CustomerStateChapterMapDetails"), CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails)
        End Get
    End Property


#End Region


    ''' <summary>
    ''' The names in pOrder come first in that order. Other bindable properties, such as
    ''' CustomerStateChapterMapDetails, follow alphabetically.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' pOrder(6) holds seven names, and the bound must change whenever a name is added.
        Dim pOrder(6) As String, pAttribs(0) As Attribute
        pOrder(0) = "StateCode"
        pOrder(1) = "AddedBy"
        pOrder(2) = "AddedOn"
        pOrder(3) = "ChangedBy"
        pOrder(4) = "ChangedOn"
        pOrder(5) = "ConcurrencyId"
        pOrder(6) = "CountryCode"
        pAttribs(0) = New BindableAttribute(True)


        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' The type comes from App for the interface, so a type registered in place of this one
        ' supplies the properties.
        pdc = App.TypeCache.GetProperties(App.GetApiTypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerStateChapterMap)), pAttribs) 'get all properties for the current type
        Return pdc.Sort(pOrder)

    End Function


End Class
End Namespace
