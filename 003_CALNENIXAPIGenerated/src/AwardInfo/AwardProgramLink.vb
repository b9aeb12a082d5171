' Defines an award program link business object whose properties each read and write a named field
' through the BusinessObject base's Getter and Setter, so the values are held by the base rather
' than in fields here. The constructors only forward a container, data row, schema or
' serialization state to the base. ContainerType ties the object to the AwardProgramLinks
' collection type. UrlTypeString gives a text route to the code-valued UrlType.
' PropertyDescriptors builds an ordered list of the bindable properties for data binding.
Option Explicit On
Option Strict On
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Namespace AwardInfo
''' <summary>
''' Together with the SerializationInfo constructor below, this attribute lets instances go through
''' .NET serialization, with the base rebuilding their state.
''' </summary>
<Serializable()> _
<Description("Award Program Link")> _
Public Class AwardProgramLink
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IAwardProgramLink
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' Passing Nothing for the row attaches the object to a container without a backing DataRow.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' The given DataRow is handed to the base, which then serves the field values the properties
    ''' read.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New( info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) 
        MyBase.New( info, context )
    End Sub
    ''' <summary>
    ''' Reports the collection type that holds this object, so the base can relate it to
    ''' AwardProgramLinks.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type Implements CALNENIX.API.Core.IBusinessObject.ContainerType
        Get
            Return GetType(AwardProgramLinks)
        End Get
    End Property

    Public Overridable Property AwardProgramLinkId As Long Implements IAwardProgramLink.AwardProgramLinkId
        Get
            ' Getter returns an Object; CLng converts it, so a stored value that cannot convert to
            ' Long raises InvalidCastException here.
            Return CLng(Getter("AwardProgramLinkId"))
        End Get
        Set (ByVal Value As Long)
            Setter("AwardProgramLinkId", Value)
        End Set
    End Property

    Public Overridable Property AwardId As Long Implements IAwardProgramLink.AwardId
        Get
            Return CLng(Getter("AwardId"))
        End Get
        Set (ByVal Value As Long)
            Setter("AwardId", Value)
        End Set
    End Property

    Public Overridable Property UrlType As ICode Implements IAwardProgramLink.UrlType
        Get
            ' DirectCast does no conversion, so the stored UrlType value must already be an ICode
            ' instance or Nothing.
            Return DirectCast(Getter("UrlType"), ICode)
        End Get
        Set (ByVal Value As ICode)
            Setter("UrlType", Value)
        End Set
    End Property

    Public Property UrlTypeString As String
        Get
            ' Reads the same UrlType field as the UrlType property, but with the extra True
            ' argument to Getter; the result is converted with CStr.
            Return CStr(Getter("UrlType", True))
        End Get
        Set (ByVal Value As String)
            ' The text is looked up through the List member reached from the current UrlType
            ' value. The resulting code object is assigned through the UrlType property, so it is
            ' stored by the same Setter call.
            UrlType = UrlType.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property DisplayLabel As String Implements IAwardProgramLink.DisplayLabel
        Get
            Return CStr(Getter("DisplayLabel"))
        End Get
        Set (ByVal Value As String)
            Setter("DisplayLabel", Value)
        End Set
    End Property

    Public Overridable Property Description As String Implements IAwardProgramLink.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set (ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property UrlPath As String Implements IAwardProgramLink.UrlPath
        Get
            Return CStr(Getter("UrlPath"))
        End Get
        Set (ByVal Value As String)
            Setter("UrlPath", Value)
        End Set
    End Property

    Public Overridable Property WebEnabledFlag As Boolean Implements IAwardProgramLink.WebEnabledFlag
        Get
            Return CBool(Getter("WebEnabledFlag"))
        End Get
        Set (ByVal Value As Boolean)
            Setter("WebEnabledFlag", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements IAwardProgramLink.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set (ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property SortOrder As Integer Implements IAwardProgramLink.SortOrder
        Get
            Return CInt(Getter("SortOrder"))
        End Get
        Set (ByVal Value As Integer)
            Setter("SortOrder", Value)
        End Set
    End Property

    Public Overridable Property AddedBy As String Implements IAwardProgramLink.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
        Set (ByVal Value As String)
            Setter("AddedBy", Value)
        End Set
    End Property

    Public Overridable Property AddedOn As Date Implements IAwardProgramLink.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
        Set (ByVal Value As Date)
            Setter("AddedOn", Value)
        End Set
    End Property

    Public Overridable Property ChangedBy As String Implements IAwardProgramLink.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
        Set (ByVal Value As String)
            Setter("ChangedBy", Value)
        End Set
    End Property

    Public Overridable Property ChangedOn As Date Implements IAwardProgramLink.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
        Set (ByVal Value As Date)
            Setter("ChangedOn", Value)
        End Set
    End Property

    Public Overridable Property ConcurrencyId As Long Implements IAwardProgramLink.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
        Set (ByVal Value As Long)
            Setter("ConcurrencyId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the bindable properties of the API type that App maps to IAwardProgramLink, ordered
    ''' by the names below instead of the type's own order.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attributes() As System.Attribute
        ' A bound of 13 gives 14 slots, indices 0 to 13, one per field below. Adding a field means
        ' raising the bound and adding its index.
        Dim names(13) As String
        ReDim attributes(0)
        names(0) = "AwardProgramLinkId"
        names(1) = "AwardId"
        names(2) = "UrlType"
        names(3) = "DisplayLabel"
        names(4) = "Description"
        names(5) = "UrlPath"
        names(6) = "WebEnabledFlag"
        names(7) = "ActiveFlag"
        names(8) = "SortOrder"
        names(9) = "AddedBy"
        names(10) = "AddedOn"
        names(11) = "ChangedBy"
        names(12) = "ChangedOn"
        names(13) = "ConcurrencyId"
        attributes(0) = New BindableAttribute(True)
        ' The single BindableAttribute(True) filter keeps only properties marked as bindable in
        ' the descriptors returned by the type cache.
        Dim col As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAwardProgramLink)), attributes)
        ' PropertyDescriptorCollection.Sort places the listed names first, in array order, and
        ' puts any remaining descriptors after them alphabetically.
        Return col.Sort(names)
    End Function

End Class
End Namespace
