' Represents one audit region master record as a business object whose typed properties read and
' write through the base class's Getter and Setter by property name, so each name string here must
' match the names used by the schema and the descriptor list. The constructors only forward to
' BusinessObject, and ContainerType names the collection class these records belong to.
' PropertyDescriptors gives binding code an ordered set of bindable properties.
' CreateAuditRegionDetail throws in this class and only has behavior where an overriding type
' supplies it.
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces

Namespace SubscriptionInfo
''' <summary>
''' The Audit Region Master gerated class.
''' </summary>
<Serializable(), Description("Subscription Audit Region Master")>
Public Class SubscriptionAuditRegionMaster : Inherits BusinessObject : Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster

#Region "Constructors"
    ''' <summary>
    ''' Each constructor passes its arguments unchanged to BusinessObject, covering a standalone
    ''' object, one owned by a collection, one loaded from a DataRow, one built from a schema, and
    ''' one restored by serialization.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#Region "Properties"

    ''' <summary>
    ''' Reports the collection type that holds these records, which the base layer can use to pair
    ''' an item with its container.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionAuditRegionMasters)
        End Get
    End Property

#Region "ISubscriptionAuditRegionMaster"

    Public Overridable Property AuditAgencyCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.AuditAgencyCode
        Get
            ' Option Strict is not set in this file, so the Getter results in these properties are
            ' returned without the explicit CStr, CLng or CDate casts used elsewhere.
            Return Getter("AuditAgencyCode")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Me.Setter("AuditAgencyCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string-typed companion to AuditAgencyCode that is not part of the interface; its getter
    ''' passes True as Getter's second argument.
    ''' </summary>
    Public Property AuditAgencyCodeString As String
        Get
            Return Getter("AuditAgencyCode", True)
        End Get
        Set(Value As String)
            ' The setter looks Value up in the List reached through the current AuditAgencyCode
            ' and converts the match with ToCodeObject, so a current code object must already be
            ' present, and the assignment goes through AuditAgencyCode so its Setter runs.
            Me.AuditAgencyCode = AuditAgencyCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property AuditRegionBreakCode As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.AuditRegionBreakCode
        Get
            Return Getter("AuditRegionBreakCode")
        End Get
        Set(Value As String)
            Me.Setter("AuditRegionBreakCode", Value)
        End Set
    End Property
    Public Overridable Property Description As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.Description
        Get
            Return Getter("Description")
        End Get
        Set(Value As String)
            Me.Setter("Description", Value)
        End Set
    End Property
    Public Overridable Property SortOrder As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.SortOrder
        Get
            Return Getter("SortOrder")
        End Get
        Set(Value As Integer)
            Me.Setter("SortOrder", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setters, so callers can only read them, and their
    ''' values come only through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Details is read-only and is absent from the PropertyDescriptors name list, so any descriptor
    ''' for it is not placed by that list's order.
    ''' </summary>
    Public Overridable ReadOnly Property Details As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionDetails Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.Details
        Get
            Return Getter("Details")
        End Get
    End Property
    Public Overridable Property AuditRegionCode As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.AuditRegionCode
        Get
            Return Getter("AuditRegionCode")
        End Get
        Set(value As String)
            Setter("AuditRegionCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Always throws NotImplementedException here; because the function is Overridable, only a type
    ''' that overrides it can create detail rows through this interface member.
    ''' </summary>
    Public Overridable Function CreateAuditRegionDetail(CountryCode As String, StateCode As String, Description As String) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionDetail Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster.CreateAuditRegionDetail
        Throw New NotImplementedException(" CreateAuditRegionDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region


#End Region


#Region "PropertyDescriptors"

    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Properties As PropertyDescriptorCollection
        Dim Attributes As Attribute()
        ' Dim s(9) sets an upper bound of 9, which gives ten slots, one for each name below;
        ' adding an eleventh name without raising the bound would throw IndexOutOfRangeException.
        Dim s(9) As String
        ReDim Attributes(0)

        'The list of properties of the Audit Region Master.

        s(0) = "AuditAgencyCode"
        s(1) = "AuditRegionBreakCode"
        s(2) = "Description"
        s(3) = "SortOrder"
        s(4) = "AddedBy"
        s(5) = "AddedOn"
        s(6) = "ChangedBy"
        s(7) = "ChangedOn"
        s(8) = "ConcurrencyId"
        s(9) = "AuditRegionCode"

        ' A single Bindable(True) attribute is passed as the filter argument when the descriptors
        ' are requested.
        Attributes(0) = New BindableAttribute(True)
        Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMaster)), Attributes)

        ' PropertyDescriptorCollection.Sort with a name array returns a copy with the named
        ' properties first, in the array's order, so AuditRegionCode comes last even though its
        ' property is declared elsewhere; any properties not named follow after them.
        Return Properties.Sort(s)



    End Function

#End Region


End Class

End Namespace
