' Exposes one marketing mail detail record as a business object whose fields are all held by the
' base class. Every property reads through Getter and writes through Setter, using the property
' name as the key. Code-valued fields come in pairs: an ICode property and a String twin. The twin
' reads the same key with an extra True argument, and writes by looking the text up in the current
' code's list. The audit fields, ConcurrencyId and the broadcast-details collection have only
' getters here. ContainerType ties the item to its MarketingMailDetails collection, and the shared
' PropertyDescriptors supplies the bindable properties in a fixed order.
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.ApplicationInfo
Imports Microsoft.VisualBasic

Namespace MarketingInfo

  <System.Serializable()> _
  <System.ComponentModel.Description("Marketing Mail Detail")> _
  Public Class MarketingMailDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MarketingInfo.IMarketingMailDetail

    ''' <summary>
    ''' Each constructor only forwards to the base. The overloads differ in whether the object
    ''' starts empty, attached to a collection, backed by a DataRow, built from a schema, or
    ''' restored from serialized state.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Attaches the object to a collection with no backing row, passing Nothing where the
      ' three-argument overload passes a DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor; the base receives info and context, and nothing
    ''' further is restored here.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Reports MarketingMailDetails as the collection type this item belongs in.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MarketingMailDetails)
      End Get
    End Property

    ''' <summary>
    ''' The key strings passed to Getter and Setter are the property names themselves, and the same
    ''' names appear in the PropertyDescriptors order list, so renaming a property means changing
    ''' all three places.
    ''' </summary>
    Public Overridable Property MarketingMailDetailId() As Long Implements IMarketingMailDetail.MarketingMailDetailId
      Get
        Return Getter("MarketingMailDetailId")
      End Get
      Set(ByVal Value As Long)
        Setter("MarketingMailDetailId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements IMarketingMailDetail.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IMarketingMailDetail.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property KeyCode() As String Implements IMarketingMailDetail.KeyCode
      Get
        Return Getter("KeyCode")
      End Get
      Set(ByVal Value As String)
        Setter("KeyCode", Value)
      End Set
    End Property

    Public Overridable Property MarketCode() As CALNENIX.API.Core.ICode Implements IMarketingMailDetail.MarketCode
      Get
        Return Getter("MarketCode")
      End Get
      Set(ByVal value As CALNENIX.API.Core.ICode)
        Setter("MarketCode", value)
      End Set
    End Property

    ''' <summary>
    ''' Reads the same "MarketCode" entry as the ICode property, with True as the extra Getter
    ''' argument, and returns the result as a String.
    ''' </summary>
    Public Property MarketCodeString() As String Implements IMarketingMailDetail.MarketCodeString
      Get
        Return Getter("MarketCode", True)
      End Get
      Set(ByVal Value As String)
        ' Uses the current MarketCode object to reach its List, looks Value up there and assigns
        ' the resulting code object through the MarketCode setter. A code object therefore has to
        ' be present before text is assigned.
        MarketCode = MarketCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ListCode() As CALNENIX.API.Core.ICode Implements IMarketingMailDetail.ListCode
      Get
        Return Getter("ListCode")
      End Get
      Set(ByVal value As CALNENIX.API.Core.ICode)
        Setter("ListCode", value)
      End Set
    End Property

    Public Property ListCodeString() As String Implements IMarketingMailDetail.ListCodeString
      Get
        Return Getter("ListCode", True)
      End Get
      Set(ByVal Value As String)
        ' Follows the same lookup pattern as MarketCodeString, going through the current ListCode
        ' object.
        ListCode = ListCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ProspectId() As String Implements IMarketingMailDetail.ProspectId
      Get
        Return Getter("ProspectId")
      End Get
      Set(ByVal Value As String)
        Setter("ProspectId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements IMarketingMailDetail.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements IMarketingMailDetail.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property ContactMethodCode() As CALNENIX.API.Core.ICode Implements IMarketingMailDetail.ContactMethodCode
      Get
        Return Getter("ContactMethodCode")
      End Get
      Set(ByVal value As CALNENIX.API.Core.ICode)
        Setter("ContactMethodCode", value)
      End Set
    End Property

    Public Property ContactMethodCodeString() As String Implements IMarketingMailDetail.ContactMethodCodeString
      Get
        Return Getter("ContactMethodCode", True)
      End Get
      Set(ByVal Value As String)
        ' Follows the same lookup pattern as MarketCodeString, going through the current
        ' ContactMethodCode object.
        ContactMethodCode = ContactMethodCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ContactedFlag() As Boolean Implements IMarketingMailDetail.ContactedFlag
      Get
        Return Getter("ContactedFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("ContactedFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId expose only a getter, so callers of this
    ''' class cannot assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMarketingMailDetail.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IMarketingMailDetail.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IMarketingMailDetail.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IMarketingMailDetail.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMarketingMailDetail.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' This property is also read-only. It is absent from the PropertyDescriptors order list, so if
    ''' it is bindable it appears after the listed names.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationBroadcastCommunicationDetails() As IApplicationBroadcastCommunicationDetails Implements IMarketingMailDetail.ApplicationBroadcastCommunicationDetails
      Get
        Return Getter("ApplicationBroadcastCommunicationDetails")
      End Get
    End Property

    ''' <summary>
    ''' Shadows the base shared method. Descriptors come from the type the application maps
    ''' IMarketingMailDetail to, which need not be this class, and are filtered to those marked
    ''' Bindable(True). Sort places the named properties first in the given order. Any other
    ''' bindable property, such as a String twin if it is bindable, follows in the collection's
    ''' default order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetail)), New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {"MarketingMailDetailId", _
                                                      "OrganizationId", _
                                                      "OrganizationUnitId", _
                                                      "KeyCode", _
                                                      "MarketCode", _
                                                      "ListCode", _
                                                      "ProspectId", _
                                                      "MasterCustomerId", _
                                                      "SubCustomerId", _
                                                      "ContactMethodCode", _
                                                      "ContactedFlag", _
                                                      "AddedBy", _
                                                      "AddedOn", _
                                                      "ChangedBy", _
                                                      "ChangedOn", _
                                                      "ConcurrencyId"})

    End Function

  End Class

End Namespace
