' Wraps one application broadcast communication record for data binding, keeping every value in
' the inherited BusinessObject store and reading or writing it by property name through the base
' Getter and Setter. The name strings passed there must match the Name values that
' ApplicationBroadcastCommunications.InitializeSchema registers, because that schema ties each
' name to a column. ContainerType points back at that collection class. The shared
' PropertyDescriptors supplies the binding order that the collection's own PropertyDescriptors
' finds by reflection.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core

Namespace ApplicationInfo
<Serializable(), System.ComponentModel.Description("Application Broadcast Communication")> _
Public Class ApplicationBroadcastCommunication
Inherits BusinessObject
Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication


	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Same as the next constructor but with no DataRow, so the base receives Nothing for the row.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Attaches the object to an owning collection and, when Row is given, to an existing DataRow.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor; it passes info and context unchanged to the base.
	''' </summary>
	Public Sub New(ByVal info As system.Runtime.Serialization.SerializationInfo, ByVal context As system.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Names the collection type that owns this item, the class whose InitializeSchema
			' defines the columns read here.
			Return GetType(ApplicationBroadcastCommunications)
		End Get
	End Property
    
    ''' <summary>
    ''' PropertySort weights are fractional for editable fields (.06 to .26), 100 to 104 for
    ''' metadata fields, and .62 and .64 for the two lists.
    ''' </summary>
    <PropertySort(.06)> _
    Public Overridable Property ApplicationBroadcastCommunicationId() As Int64 Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.ApplicationBroadcastCommunicationId
        Get
            ' Under Option Strict the stored value is converted with CType, so a stored value that
            ' cannot convert to Int64 raises InvalidCastException here.
            Return CType(Getter("ApplicationBroadcastCommunicationId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("ApplicationBroadcastCommunicationId", Value)
        End Set
    End Property
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
    <PropertySort(.12)> _
    Public Overridable Property SourceApplication() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.SourceApplication
        Get
            Return CType(Getter("SourceApplication"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SourceApplication", Value)
        End Set
    End Property
    <PropertySort(.14)> _
    Public Overridable Property TotalRecords() As Int64 Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.TotalRecords
        Get
            Return CType(Getter("TotalRecords"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("TotalRecords", Value)
        End Set
    End Property
    ' Metadata Property
    <PropertySort(100)> _
    Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    <PropertySort(101)> _
    Public Overridable ReadOnly Property [AddedOn]() As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property
    <PropertySort(102)> _
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    <PropertySort(103)> _
    Public Overridable ReadOnly Property [ChangedOn]() As DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property
    <PropertySort(104)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property
    <PropertySort(.26)> _
    Public Overridable Property Comment() As String Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.Comment
        Get
            Return CType(Getter("Comment"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comment", Value)
        End Set
    End Property
    <PropertySort(.62)> _
    Public Overridable ReadOnly Property Details() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.Details
        Get
            Return CType(Getter("Details"), CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails)
        End Get
    End Property
    
    <PropertySort(.64)> _
    Public Overridable ReadOnly Property MarketingMailBroadcasts() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication.MarketingMailBroadcasts
        Get
            Return CType(Getter("MarketingMailBroadcasts"), CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts)
        End Get
    End Property

    ''' <summary>
    ''' Builds the descriptor set a binding grid shows, in a fixed column order independent of
    ''' PropertySort.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' BindableAttribute(True) is passed as the attribute argument when the API type's
        ' properties are fetched from the type cache.
        Dim PropertySortOrderAttribute() As System.Attribute = {New BindableAttribute(True)}
        ' Details and MarketingMailBroadcasts are not named here, so Sort puts them after the
        ' eleven listed names, in alphabetical order among the leftovers.
        Dim PropertySortOrderArray() As String = {"ApplicationBroadcastCommunicationId", "OrganizationId", "OrganizationUnitId", "SourceApplication", "TotalRecords", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "Comment"}
        ' The interface is resolved to its registered API type first, so a subclass registered for
        ' the interface supplies the properties.
        Dim objPDC As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)), PropertySortOrderAttribute)
        ' Sort(String()) returns a new sorted collection and leaves objPDC unchanged.
        Return objPDC.Sort(PropertySortOrderArray)
    End Function

End Class

End Namespace
