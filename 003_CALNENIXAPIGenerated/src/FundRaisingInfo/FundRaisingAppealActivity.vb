' Represents one fundraising appeal activity record as a business object whose properties each
' read or write a named field through the base class's Getter and Setter. The constructors only
' forward their arguments to BusinessObject, so the base class holds all field state for an
' instance, whether that comes from a container and DataRow, a schema, or serialized data.
' ContainerType ties each instance to the FundRaisingAppealActivities collection type.
' AppealActivityCodeString sets its value by looking the text up in the code list of the current
' AppealActivityCode and then writing back through that property. The shared PropertyDescriptors
' function builds the bindable property list and returns it sorted in a fixed column order.
Option Explicit On
Option Infer Off
Option Strict On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core

Namespace FundRaisingInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo and StreamingContext constructor, which
  ''' the .NET formatter calls when the type uses custom serialization, so keep both if the class is
  ''' changed.
  ''' </summary>
  <Serializable> _
  <Description("FundRaising Appeal Activity")> _
  Public Class FundRaisingAppealActivity

    Inherits CALNENIX.API.Core.BusinessObject

    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity

#Region " Constructors "
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing for the row, so the object belongs to the container but has no DataRow behind
    ''' it yet.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Builds an object backed by an existing DataRow, as when a collection loads rows from a
    ''' table.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Starts from a schema instead of a container, for an object created outside any collection.
    ''' </summary>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region '_GenerateEnd
#Region " Overrides "
    ''' <summary>
    ''' Names FundRaisingAppealActivities as this object's collection type; keep this in step with
    ''' that collection class if either is renamed.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(FundRaisingAppealActivities)
      End Get
    End Property
#End Region '_GenerateEnd
#Region " Regions allow code insertion by others without these blocks getting overwritten "
#Region " Generated "
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("fundraiingappealactivityid")> _
    Public Overridable Property FundRaisingAppealActivityId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.FundRaisingAppealActivityId
      Get
        ' Getter's untyped result must be converted explicitly under Option Strict On; with CType,
        ' Nothing becomes 0, and any value that can't be converted raises InvalidCastException.
        Return CType(Getter("FundRaisingAppealActivityId"), Long)
      End Get
      Set(Value As Long)
        Setter("FundRaisingAppealActivityId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("organizationid")> _
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("organizationunitid")> _
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("appeal")> _
    Public Overridable Property Appeal() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.Appeal
      Get
        Return CType(Getter("Appeal"), String)
      End Get
      Set(Value As String)
        Setter("Appeal", Value)
      End Set
    End Property
    ''' <summary>
    ''' Nullable
    ''' </summary>
<Description("activitydate")> _
    Public Overridable Property ActivityDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ActivityDate
      Get
        ' Marked Nullable, yet the property type is Date, so a Nothing from Getter comes back as
        ' Date.MinValue (#1/1/0001#) rather than as an empty value.
        Return CType(Getter("ActivityDate"), Date)
      End Get
      Set(Value As Date)
        Setter("ActivityDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Nullable
    ''' </summary>
<Description("appealactivitycode")> _
    Public Overridable Property AppealActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.AppealActivityCode
      Get
        ' Holds the code as an ICode object, and AppealActivityCodeString reads and writes this
        ' same field.
        Return CType(Getter("AppealActivityCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("AppealActivityCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Nullable
    ''' </summary>
<Description("appealactivitycode")> _
    Public Property AppealActivityCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.AppealActivityCodeString
      Get
        ' Reads the same AppealActivityCode field as the property above, but calls Getter with a
        ' second argument of True and casts the result to String.
        Return CType(Getter("AppealActivityCode", True), String)
      End Get
      Set(Value As String)
        ' Looks Value up in the List of the code currently held and converts the entry it finds
        ' with ToCodeObject, then assigns through the AppealActivityCode property so the write
        ' goes through the same Setter; AppealActivityCode must already be set, because a Nothing
        ' here raises NullReferenceException before the lookup happens.
        Me.AppealActivityCode = Me.AppealActivityCode.List.Item(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' Nullable
    ''' </summary>
<Description("description")> _
    Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(Value As String)
        Setter("Description", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("contactcount")> _
    Public Overridable Property ContactCount() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ContactCount
      Get
        ' As with the Long field, CType turns a Nothing from Getter into 0, so a count of zero
        ' can't be told apart from a missing value.
        Return CType(Getter("ContactCount"), Integer)
      End Get
      Set(Value As Integer)
        Setter("ContactCount", Value)
      End Set
    End Property
    ''' <summary>
    ''' Nullable
    ''' </summary>
<Description("campaign")> _
    Public Overridable Property Campaign() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.Campaign
      Get
        Return CType(Getter("Campaign"), String)
      End Get
      Set(Value As String)
        Setter("Campaign", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("fund")> _
    Public Overridable Property Fund() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.Fund
      Get
        Return CType(Getter("Fund"), String)
      End Get
      Set(Value As String)
        Setter("Fund", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("AddedBy")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.AddedBy
      Get
        ' The audit fields have no setter here, so callers can only read the value the base class
        ' holds in the field.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("AddedOn")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("ChangedBy")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("ChangedOn")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("concurrencyid")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ConcurrencyId
      Get
        ' Read-only here, so the value comes only from whatever the base class loads into the
        ' field and can't be assigned through this object.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property
    ''' <summary>
    ''' Child Plural Collection
    ''' </summary>
<Description("details")> _
    Public Overridable ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.Details
      Get
        ' Only the reference is read-only; callers work with the returned ICustomerActivities
        ' collection and have no way to replace it through this property.
        Return CType(Getter("Details"), CALNENIX.API.CustomerInfo.ICustomerActivities)
      End Get
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("ListCode")> _
    Public Overridable Property ListCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.ListCode
      Get
        Return CType(Getter("ListCode"), String)
      End Get
      Set(Value As String)
        Setter("ListCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("KeyCode")> _
    Public Overridable Property KeyCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.KeyCode
      Get
        Return CType(Getter("KeyCode"), String)
      End Get
      Set(Value As String)
        Setter("KeyCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Not Nullable
    ''' </summary>
<Description("MarketCode")> _
    Public Overridable Property MarketCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.MarketCode
      Get
        Return CType(Getter("MarketCode"), String)
      End Get
      Set(Value As String)
        Setter("MarketCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Child Object (Singular)
    ''' </summary>
<Description("appealinfo")> _
    Public Overridable ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.AppealInfo
      Get
        ' Returns the related appeal object held in the AppealInfo field; nothing here sets it, so
        ' it is only as current as the base class keeps it.
        Return CType(Getter("AppealInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
      End Get
    End Property
    ''' <summary>
    ''' Child Object (Singular)
    ''' </summary>
<Description("marketingmailmaster")> _
    Public Overridable ReadOnly Property MarketingMailMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.MarketingMailMasterInfo
      Get
        ' Like AppealInfo, this is read-only and exposes a related marketing object kept in its
        ' own field.
        Return CType(Getter("MarketingMailMasterInfo"), CALNENIX.API.MarketingInfo.IMarketingMailMaster)
      End Get
    End Property
    ''' <summary>
    ''' Child Object (Singular)
    ''' </summary>
<Description("marketingmarketmaster")> _
    Public Overridable ReadOnly Property MarketingMarketMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.MarketingMarketMasterInfo
      Get
        Return CType(Getter("MarketingMarketMasterInfo"), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
      End Get
    End Property
    ''' <summary>
    ''' Child Object (Singular)
    ''' </summary>
<Description("marketinglistmaster")> _
    Public Overridable ReadOnly Property MarketingListMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity.MarketingListMasterInfo
      Get
        Return CType(Getter("MarketingListMasterInfo"), CALNENIX.API.MarketingInfo.IMarketingListMaster)
      End Get
    End Property
#End Region '_GenerateEnd
#End Region
#Region " Bindable Properties "
    ''' <summary>
    ''' Because the function is Shared and Shadows the base member, the call is resolved by the type
    ''' named at the call site, so a call through BusinessObject gets the base version rather than
    ''' this one.
    ''' </summary>
    Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      ' These names must match property names exactly, since Sort places the matching descriptors
      ' first in this order; AppealActivityCodeString, Details and the child info properties
      ' aren't listed, so any of them that are returned come after these.
      Dim Data As String() = { _
          "FundRaisingAppealActivityId" _
          , "OrganizationId" _
          , "OrganizationUnitId" _
          , "Appeal" _
          , "ActivityDate" _
          , "AppealActivityCode" _
          , "Description" _
          , "ContactCount" _
          , "Campaign" _
          , "Fund" _
          , "AddedBy" _
          , "AddedOn" _
          , "ChangedBy" _
          , "ChangedOn" _
          , "ConcurrencyId" _
          , "ListCode" _
          , "KeyCode" _
          , "MarketCode" _
          }

      ' One-element array, because Attributes(0) declares an upper bound of 0, holding the
      ' attribute that is passed to App.TypeCache.GetProperties with the interface's type.
      Dim Attributes(0) As Attribute
      '--- Make available to business rules, forms, letters, reports etc.. via properties list
      Attributes(0) = New BindableAttribute(True)

      Dim AllProperties As PropertyDescriptorCollection
      ' The descriptors are taken from the type that GetAPITypeForInterface returns for
      ' IFundRaisingAppealActivity rather than from this class directly, so they describe whatever
      ' type that mapping yields.
      AllProperties = App.TypeCache.GetProperties( _
        GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)), Attributes _
       )

      '--- Sort the properties in a custom order (put in same order as db table)
      Return AllProperties.Sort(Data)

    End Function
#End Region '_GenerateEnd

  End Class

End Namespace
