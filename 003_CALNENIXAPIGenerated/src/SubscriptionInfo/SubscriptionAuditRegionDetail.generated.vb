' Wraps one audit region detail record as a bindable business object. Most properties read and
' write through the base Getter and Setter, keyed by property name. Each code-valued property also
' has a String twin that reads through Getter with a second True argument and writes by looking
' the string up in the current code's List. PostalCodeStartsWith and AuditContinentName are kept
' in fields of this class instead. PropertyDescriptors gives data-binding tools the bindable
' properties in a fixed order.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

  <System.ComponentModel.Description("Subscription Audit Region Detail")> _
  <Serializable()> Public Class SubscriptionAuditRegionDetail
    Inherits BusinessObject
    Implements ISubscriptionAuditRegionDetail


    '' Instance variable

    Friend _AuditContinentName As [String] = [String].Empty
    ''' <summary>
    ''' These two values live in this object's own fields, not in the Getter/Setter store, and start
    ''' as empty strings rather than Nothing; both are Friend, so other code in the assembly can
    ''' assign them directly.
    ''' </summary>
    Friend _PostalCodeStartsWith As [String] = [String].Empty

#Region " Constructors "


    Public Sub New()
      MyBase.New()
    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Data.DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The base serialization constructor is called with the SerializationInfo and StreamingContext
    ''' of the object being deserialized.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region


#Region " Public Overrides "
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' The collection type that holds these objects is SubscriptionAuditRegionDetails.
        Return GetType(SubscriptionAuditRegionDetails)
      End Get
    End Property
#End Region


#Region " Public Static Methods "

    ''' <summary>
    ''' Shared, so it can describe the type without an instance; the result contains only properties
    ''' marked Bindable(True).
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Const N_AUDIT_AGENCY_CODE As Integer = 0
      Const N_SORT_ORDER As Integer = 1
      Const N_DESCRIPTION As Integer = 2
      Const N_ADDED_BY As Integer = 3
      Const N_ADDED_ON As Integer = 4
      Const N_CHANGED_BY As Integer = 5
      Const N_CHANGED_ON As Integer = 6
      Const N_CONCURRENCY_ID As Integer = 7
      Const N_COUNTRY_CODE As Integer = 8
      Const N_STATE_CODE As Integer = 9
      Const N_AUDIT_REGION_CODE As Integer = 10

      Dim Result As System.ComponentModel.PropertyDescriptorCollection
      ' VB array bounds are upper indexes, so sorted gets slots 0 through 10, eleven in all; a new
      ' name needs a new constant and ArrayLength set to the new highest index.
      Dim ArrayLength As Integer = N_AUDIT_REGION_CODE
      Dim sorted(ArrayLength) As String
      Dim aAttr(0) As Attribute

      sorted(N_AUDIT_AGENCY_CODE) = "AuditAgencyCode"
      sorted(N_SORT_ORDER) = "SortOrder"
      sorted(N_DESCRIPTION) = "Description"
      sorted(N_ADDED_BY) = "AddedBy"
      sorted(N_ADDED_ON) = "AddedOn"
      sorted(N_CHANGED_BY) = "ChangedBy"
      sorted(N_CHANGED_ON) = "ChangedOn"
      sorted(N_CONCURRENCY_ID) = "ConcurrencyId"
      sorted(N_COUNTRY_CODE) = "CountryCode"
      sorted(N_STATE_CODE) = "StateCode"
      sorted(N_AUDIT_REGION_CODE) = "AuditRegionCode"

      aAttr(0) = New System.ComponentModel.BindableAttribute(True)
      ' The concrete type comes from App.GetAPITypeForInterface, not GetType(Me), so whatever type
      ' App maps the interface to is the one described.
      Result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionAuditRegionDetail)), aAttr)
      ' PropertyDescriptorCollection.Sort puts the named properties first, in array order, and
      ' sorts any remaining bindable properties alphabetically after them.
      Return Result.Sort(sorted)

    End Function

#End Region


#Region " Audit Region Detail "


    Public Overridable Property AuditAgencyCode As Core.ICode Implements ISubscriptionAuditRegionDetail.AuditAgencyCode
      Get
        Return DirectCast(Getter("AuditAgencyCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("AuditAgencyCode", Value)
      End Set
    End Property


    Public Property AuditAgencyCodeString As String
      Get
        Return CStr(Getter("AuditAgencyCode", True))
      End Get
      Set(ByVal Value As String)
        ' The string is resolved through the List reached from the current AuditAgencyCode, and
        ' the whole code object is replaced, so the setter depends on that current value.
        AuditAgencyCode = AuditAgencyCode.List(Value).ToCodeObject()
      End Set
    End Property



    Public Overridable Property SortOrder As Integer Implements ISubscriptionAuditRegionDetail.SortOrder
      Get
        Return CInt(Getter("SortOrder"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SortOrder", Value)
      End Set
    End Property

    Public Overridable Property Description As String Implements ISubscriptionAuditRegionDetail.Description
      Get
        Return CStr(Getter("Description"))
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements ISubscriptionAuditRegionDetail.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements ISubscriptionAuditRegionDetail.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements ISubscriptionAuditRegionDetail.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements ISubscriptionAuditRegionDetail.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ISubscriptionAuditRegionDetail.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    ''' <summary>
    ''' Not part of the interface; it is read-only and has no Setter.
    ''' </summary>
    Public Overridable ReadOnly Property AuditRegionMaster As ISubscriptionAuditRegionMaster
      Get
        Return DirectCast(Getter("AuditRegionMaster"), ISubscriptionAuditRegionMaster)
      End Get
    End Property

    Public Overridable Property CountryCode As Core.ICode Implements ISubscriptionAuditRegionDetail.CountryCode
      Get
        Return DirectCast(Getter("CountryCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("CountryCode", Value)
      End Set
    End Property


    Public Property CountryCodeString As String
      Get
        Return CStr(Getter("CountryCode", True))
      End Get
      Set(ByVal Value As String)
        ' Same lookup pattern as AuditAgencyCodeString, going through the current CountryCode's
        ' List.
        CountryCode = CountryCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property StateCode As Core.ICode Implements ISubscriptionAuditRegionDetail.StateCode
      Get
        Return DirectCast(Getter("StateCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("StateCode", Value)
      End Set
    End Property


    Public Property StateCodeString As String
      Get
        Return CStr(Getter("StateCode", True))
      End Get
      Set(ByVal Value As String)
        ' Same lookup pattern again, going through the current StateCode's List.
        StateCode = StateCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property AuditRegionCode As String Implements ISubscriptionAuditRegionDetail.AuditRegionCode
      Get
        Return CStr(Getter("AuditRegionCode"))
      End Get
      Set(ByVal Value As String)
        Setter("AuditRegionCode", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property AuditContinentName As String
      Get
        ' Returns the field as is; nothing in this class assigns it, so it stays empty unless
        ' assembly code sets _AuditContinentName.
        Return DirectCast(Me._AuditContinentName, [String])

      End Get
    End Property


    Public Overridable Property PostalCodeStartsWith As String Implements ISubscriptionAuditRegionDetail.PostalCodeStartsWith
      Get
        Return DirectCast(Me._PostalCodeStartsWith, [String])

      End Get
      Set(ByVal Value As String)
        ' Stored as given, with no validation; assigning Nothing replaces the empty-string
        ' default.
        Me._PostalCodeStartsWith = Value
      End Set
    End Property

#End Region

  End Class

End Namespace
