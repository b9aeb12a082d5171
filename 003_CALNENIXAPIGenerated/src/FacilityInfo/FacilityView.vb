' Exposes one facility record as a read-only business object: each property fetches its named
' value through the inherited Getter and converts it with CStr, CInt, CBool or CType. Every
' constructor hands its arguments straight to BusinessObject, so the object is built empty, from a
' schema, from a container with an optional DataRow, or from serialization data. ContainerType
' links the object to FacilityViewList as its collection type. The shared PropertyDescriptors
' function returns the type's property descriptors in a fixed display order.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FacilityInfo
<Serializable(), Description("Facility View")> _
Public Class FacilityView
    Inherits BusinessObject
    Implements Global.CALNENIX.API.FacilityInfo.IFacilityView

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is passed as the row, so the object joins the container without any row data.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub
    ''' <summary>
    ''' Pairs with the Serializable attribute so a formatter can rebuild the object from
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region "Type Stuff"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the list type that holds these objects, so the base class works with
            ' FacilityViewList rather than a general collection.
            Return GetType(FacilityViewList)
        End Get
    End Property
#End Region

#Region "Properties"

    Public Overridable ReadOnly Property FacilityMasterCustomer As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.FacilityMasterCustomer
        Get
            ' If Getter returns Nothing, CStr gives Nothing, while the CInt and CBool properties
            ' below give 0 and False instead.
            Return CStr(Getter("FacilityMasterCustomer"))
        End Get
    End Property
    Public Overridable ReadOnly Property FacilitySubCustomer As Integer Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.FacilitySubCustomer
        Get
            ' CInt throws OverflowException when a wider numeric value falls outside the Int32
            ' range.
            Return CInt(Getter("FacilitySubCustomer"))
        End Get
    End Property
    Public Overridable ReadOnly Property LabelName As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.LabelName
        Get
            Return CStr(Getter("LabelName"))
        End Get
    End Property
    Public Overridable ReadOnly Property Address1 As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.Address1
        Get
            Return CStr(Getter("Address1"))
        End Get
    End Property
    Public Overridable ReadOnly Property City As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.City
        Get
            Return CStr(Getter("City"))
        End Get
    End Property
    Public Overridable ReadOnly Property State As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.State
        Get
            Return CStr(Getter("State"))
        End Get
    End Property
    Public Overridable ReadOnly Property PostalCode As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.PostalCode
        Get
            Return CStr(Getter("PostalCode"))
        End Get
    End Property
    Public Overridable ReadOnly Property ContactMasterCustomer As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.ContactMasterCustomer
        Get
            Return CStr(Getter("ContactMasterCustomer"))
        End Get
    End Property
    Public Overridable ReadOnly Property ContactSubCustomer As Integer Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.ContactSubCustomer
        Get
            Return CInt(Getter("ContactSubCustomer"))
        End Get
    End Property
    Public Overridable ReadOnly Property ContactName As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.ContactName
        Get
            Return CStr(Getter("ContactName"))
        End Get
    End Property
    Public Overridable ReadOnly Property ActiveFlag As Boolean Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.ActiveFlag
        Get
            ' CBool turns any nonzero number into True and accepts the strings "True" and "False";
            ' other strings throw InvalidCastException.
            Return CBool(Getter("ActiveFlag"))
        End Get
    End Property
    Public Overridable ReadOnly Property InternalSchedulingFlag As Boolean Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.InternalSchedulingFlag
        Get
            Return CBool(Getter("InternalSchedulingFlag"))
        End Get
    End Property
    Public Overridable ReadOnly Property FacilityInfo As Global.CALNENIX.API.CustomerInfo.ICustomer Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.FacilityInfo
        Get
            ' CType passes Nothing through unchanged but throws InvalidCastException if the stored
            ' object does not implement ICustomer.
            Return CType(Me.Getter("FacilityInfo"), Global.CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
    Public Overridable ReadOnly Property ContactSearchName As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.ContactSearchName
        Get
            Return CStr(Getter("ContactSearchName"))
        End Get
    End Property
    Public Overridable ReadOnly Property SearchName As String Implements Global.CALNENIX.API.FacilityInfo.IFacilityView.SearchName
        Get
            Return CStr(Getter("SearchName"))
        End Get
    End Property
#End Region

#Region "Shared Property Descriptors"

    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim propertyDescriptorList As PropertyDescriptorCollection
        ' Declaring plist(13) creates 14 slots, indexes 0 to 13, one for each name assigned below;
        ' FacilityInfo is not among them.
        Dim plist(13) As String
        Dim attributes(0) As Attribute
        plist(0) = "FacilityMasterCustomer"
        plist(1) = "FacilitySubCustomer"
        plist(2) = "LabelName"
        plist(3) = "Address1"
        plist(4) = "City"
        plist(5) = "State"
        plist(6) = "PostalCode"
        plist(7) = "ContactMasterCustomer"
        plist(8) = "ContactSubCustomer"
        plist(9) = "ContactName"
        plist(10) = "ActiveFlag"
        plist(11) = "InternalSchedulingFlag"
        plist(12) = "ContactSearchName"
        plist(13) = "SearchName"
        ' This single attribute is the filter handed to App.TypeCache.GetProperties.
        attributes(0) = New BindableAttribute(True)
        ' The type is resolved from the IFacilityView interface through
        ' App.GetAPITypeForInterface, not taken from GetType(FacilityView).
        propertyDescriptorList = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.FacilityInfo.IFacilityView)), attributes)

        ' Sort(String()) places the named descriptors first, in plist order, and sorts any
        ' remaining ones alphabetically after them; ActiveFlag would come first alphabetically but
        ' ends up at index 10.
        Return propertyDescriptorList.Sort(plist)
    End Function
#End Region

End Class
End Namespace
