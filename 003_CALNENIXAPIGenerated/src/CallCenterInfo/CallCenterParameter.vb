' Holds one set of call-center settings as a business object: organization and unit identifiers,
' rule codes, default option slots, iFrame URLs, LDAP settings and audit fields. Every property
' reads and writes through the base class's Getter and Setter, keyed by a field name, so the
' values live in whatever storage the base object was built on, such as a DataRow passed to a
' constructor. Each code-typed property has a String companion that reads the same field through
' the two-argument Getter. When set, the companion turns a string into a code object and stores it
' through the ICode property. The shared PropertyDescriptors method gives binding code a fixed,
' ordered view of these properties.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CallCenterInfo

#End Region

Namespace CallCenterInfo

''' <summary>
''' Marked Serializable and paired with the SerializationInfo constructor below, so runtime
''' serialization can rebuild an instance by handing its stored state to the base class.
''' </summary>
<Serializable()>
<Description("CallCenter Parameter")>
Public Class CallCenterParameter
    Inherits BusinessObject
    Implements CALNENIX.API.CallCenterInfo.ICallCenterParameter

#Region "Constructors"

    ''' <summary>
    ''' The parameterless constructor adds no setup of its own; only the base class's default
    ''' construction runs, with no container, row or schema supplied here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Attaches the new object to a collection without a backing row. Nothing is cast to DataRow so
    ''' that VB resolves the call to the base constructor taking a DataRow, rather than leaving it
    ''' ambiguous among overloads.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow owned by the given collection, so the Getter and Setter calls
    ''' below work against that row's data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container; the base class decides how
    ''' fields are laid out from it.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute; it only forwards to the
    ''' base class, so any extra state added to this class would also need handling there.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Custom Properties : Interface"

    ''' <summary>
    ''' Tells callers that items of this class belong in a CallCenterParameters collection; if a
    ''' matching collection type is added or renamed, this must change with it.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CallCenterParameters)
        End Get
    End Property

#End Region

#Region "Properties : Virtual Copyable"

    ''' <summary>
    ''' Each string property follows the same pattern: CStr converts whatever Getter returns for the
    ''' named field, and Setter stores the new value under that same name. The name string must
    ''' match the underlying field and the entry in PropertyDescriptors.
    ''' </summary>
    <Description("the associated organization identifier")>
    Public Overridable Property OrganizationId As String Implements ICallCenterParameter.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    <Description("The associated organizational unit identifier.")>
    Public Overridable Property OrganizationUnitId As String Implements ICallCenterParameter.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Getter's result is cast directly to ICode, so a stored value that is not an ICode raises an
    ''' InvalidCastException instead of being converted.
    ''' </summary>
    <Description("the message navigation tool rule code")>
    Public Overridable Property MessageRuleCode As ICode Implements ICallCenterParameter.MessageRuleCode
        Get
            Return CType(Getter("MessageRuleCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("MessageRuleCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for MessageRuleCode, not part of the ICallCenterParameter implementation
    ''' and not Overridable. It reads the same field by passing True as Getter's second argument and
    ''' converting the result with CStr.
    ''' </summary>
    Public Property MessageRuleCodeString As String
        Get
            Return CStr(Getter("MessageRuleCode", True))
        End Get
        Set(Value As String)
            ' The setter does not store the string itself. It calls List on the current
            ' MessageRuleCode to look up Value, turns the match into a code object, and assigns it
            ' through the ICode property, so Setter receives a code object. The lookup goes
            ' through the code object already held in the field.
            MessageRuleCode = MessageRuleCode.List(Value).ToCodeObject()
        End Set
    End Property

    <Description("the iFrame report url")>
    Public Overridable Property ReportUrl As String Implements ICallCenterParameter.ReportUrl
        Get
            Return CStr(Getter("ReportUrl"))
        End Get
        Set(Value As String)
            Setter("ReportUrl", Value)
        End Set
    End Property

    <Description("the iFrame product url")>
    Public Overridable Property ProductUrl As String Implements ICallCenterParameter.ProductUrl
        Get
            Return CStr(Getter("ProductUrl"))
        End Get
        Set(Value As String)
            Setter("ProductUrl", Value)
        End Set
    End Property

    <Description("the iFrame search url")>
    Public Overridable Property SearchUrl As String Implements ICallCenterParameter.SearchUrl
        Get
            Return CStr(Getter("SearchUrl"))
        End Get
        Set(Value As String)
            Setter("SearchUrl", Value)
        End Set
    End Property

    <Description("the iFrame directory url")>
    Public Overridable Property DirectoryUrl As String Implements ICallCenterParameter.DirectoryUrl
        Get
            Return CStr(Getter("DirectoryUrl"))
        End Get
        Set(Value As String)
            Setter("DirectoryUrl", Value)
        End Set
    End Property

    ''' <summary>
    ''' The three numbered default option codes share one pattern, each with a String companion.
    ''' This class keeps no link between a code slot and the URL with the same number; each field is
    ''' stored on its own.
    ''' </summary>
    <Description("the default option code 1")>
    Public Overridable Property DefaultOptionCode1 As ICode Implements ICallCenterParameter.DefaultOptionCode1
        Get
            Return CType(Getter("DefaultOptionCode1"), ICode)
        End Get
        Set(Value As ICode)
            Setter("DefaultOptionCode1", Value)
        End Set
    End Property

    Public Property DefaultOptionCode1String As String
        Get
            Return CStr(Getter("DefaultOptionCode1", True))
        End Get
        Set(Value As String)
            ' Same lookup as the other String companions: the value is resolved through the list
            ' reached from the current DefaultOptionCode1, then stored as a code object.
            DefaultOptionCode1 = DefaultOptionCode1.List(Value).ToCodeObject()
        End Set
    End Property

    <Description("the default option code 2")>
    Public Overridable Property DefaultOptionCode2 As ICode Implements ICallCenterParameter.DefaultOptionCode2
        Get
            Return CType(Getter("DefaultOptionCode2"), ICode)
        End Get
        Set(Value As ICode)
            Setter("DefaultOptionCode2", Value)
        End Set
    End Property

    Public Property DefaultOptionCode2String As String
        Get
            Return CStr(Getter("DefaultOptionCode2", True))
        End Get
        Set(Value As String)
            DefaultOptionCode2 = DefaultOptionCode2.List(Value).ToCodeObject()
        End Set
    End Property

    <Description("the default option code 3")>
    Public Overridable Property DefaultOptionCode3 As ICode Implements ICallCenterParameter.DefaultOptionCode3
        Get
            Return CType(Getter("DefaultOptionCode3"), ICode)
        End Get
        Set(Value As ICode)
            Setter("DefaultOptionCode3", Value)
        End Set
    End Property

    Public Property DefaultOptionCode3String As String
        Get
            Return CStr(Getter("DefaultOptionCode3", True))
        End Get
        Set(Value As String)
            DefaultOptionCode3 = DefaultOptionCode3.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' The numbered URL slots are plain strings passed straight to Setter, with no format check or
    ''' trimming here.
    ''' </summary>
    <Description("the iFrame default option url 1")>
    Public Overridable Property DefaultOptionUrl1 As String Implements ICallCenterParameter.DefaultOptionUrl1
        Get
            Return CStr(Getter("DefaultOptionUrl1"))
        End Get
        Set(Value As String)
            Setter("DefaultOptionUrl1", Value)
        End Set
    End Property

    <Description("the iFrame default option url 2")>
    Public Overridable Property DefaultOptionUrl2 As String Implements ICallCenterParameter.DefaultOptionUrl2
        Get
            Return CStr(Getter("DefaultOptionUrl2"))
        End Get
        Set(Value As String)
            Setter("DefaultOptionUrl2", Value)
        End Set
    End Property

    <Description("the iFrame default option url 3")>
    Public Overridable Property DefaultOptionUrl3 As String Implements ICallCenterParameter.DefaultOptionUrl3
        Get
            Return CStr(Getter("DefaultOptionUrl3"))
        End Get
        Set(Value As String)
            Setter("DefaultOptionUrl3", Value)
        End Set
    End Property

    <Description("the iFrame committees url")>
    Public Overridable Property CommitteesUrl As String Implements ICallCenterParameter.CommitteesUrl
        Get
            Return CStr(Getter("CommitteesUrl"))
        End Get
        Set(Value As String)
            Setter("CommitteesUrl", Value)
        End Set
    End Property

    <Description("the iFrame activities url")>
    Public Overridable Property ActivitiesUrl As String Implements ICallCenterParameter.ActivitiesUrl
        Get
            Return CStr(Getter("ActivitiesUrl"))
        End Get
        Set(Value As String)
            Setter("ActivitiesUrl", Value)
        End Set
    End Property

    <Description("the iFrame contacts url")>
    Public Overridable Property ContactsUrl As String Implements ICallCenterParameter.ContactsUrl
        Get
            Return CStr(Getter("ContactsUrl"))
        End Get
        Set(Value As String)
            Setter("ContactsUrl", Value)
        End Set
    End Property

    <Description("the iFrame membership url")>
    Public Overridable Property MembershipUrl As String Implements ICallCenterParameter.MembershipUrl
        Get
            Return CStr(Getter("MembershipUrl"))
        End Get
        Set(Value As String)
            Setter("MembershipUrl", Value)
        End Set
    End Property

    <Description("the iFrame products url")>
    Public Overridable Property ProductsUrl As String Implements ICallCenterParameter.ProductsUrl
        Get
            Return CStr(Getter("ProductsUrl"))
        End Get
        Set(Value As String)
            Setter("ProductsUrl", Value)
        End Set
    End Property

    <Description("the iFrame meetings url")>
    Public Overridable Property MeetingsUrl As String Implements ICallCenterParameter.MeetingsUrl
        Get
            Return CStr(Getter("MeetingsUrl"))
        End Get
        Set(Value As String)
            Setter("MeetingsUrl", Value)
        End Set
    End Property

    <Description("the iFrame subscription url")>
    Public Overridable Property SubscriptionUrl As String Implements ICallCenterParameter.SubscriptionUrl
        Get
            Return CStr(Getter("SubscriptionUrl"))
        End Get
        Set(Value As String)
            Setter("SubscriptionUrl", Value)
        End Set
    End Property

    <Description("the iFrame show url")>
    Public Overridable Property ShowUrl As String Implements ICallCenterParameter.ShowUrl
        Get
            Return CStr(Getter("ShowUrl"))
        End Get
        Set(Value As String)
            Setter("ShowUrl", Value)
        End Set
    End Property

    <Description("the iFrame survey url")>
    Public Overridable Property SurveyUrl As String Implements ICallCenterParameter.SurveyUrl
        Get
            Return CStr(Getter("SurveyUrl"))
        End Get
        Set(Value As String)
            Setter("SurveyUrl", Value)
        End Set
    End Property

    ''' <summary>
    ''' The LDAP server type is held as a code object. Its String companion below reads it through
    ''' Getter with True and converts from text by lookup.
    ''' </summary>
    <Description("the ldap server type code")>
    Public Overridable Property LdapServerTypeCode As ICode Implements ICallCenterParameter.LdapServerTypeCode
        Get
            Return CType(Getter("LdapServerTypeCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("LdapServerTypeCode", Value)
        End Set
    End Property

    Public Property LdapServerTypeCodeString As String
        Get
            Return CStr(Getter("LdapServerTypeCode", True))
        End Get
        Set(Value As String)
            LdapServerTypeCode = LdapServerTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    <Description("the membership rule code")>
    Public Overridable Property MembershipRuleCode As ICode Implements ICallCenterParameter.MembershipRuleCode
        Get
            Return CType(Getter("MembershipRuleCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("MembershipRuleCode", Value)
        End Set
    End Property

    Public Property MembershipRuleCodeString As String
        Get
            Return CStr(Getter("MembershipRuleCode", True))
        End Get
        Set(Value As String)
            MembershipRuleCode = MembershipRuleCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Plain string stored under its own field; nothing in this class ties it to
    ''' LdapServerTypeCode.
    ''' </summary>
    <Description("the iFrame ldap directory url")>
    Public Overridable Property LdapDirectoryUrl As String Implements ICallCenterParameter.LdapDirectoryUrl
        Get
            Return CStr(Getter("LdapDirectoryUrl"))
        End Get
        Set(Value As String)
            Setter("LdapDirectoryUrl", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setter, so code in this class cannot assign them; their values
    ''' come only from the base object's storage.
    ''' </summary>
    <Description("the name of the creator of the parameters")>
    Public Overridable ReadOnly Property AddedBy As String Implements ICallCenterParameter.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    <Description("the time of the creation of the parameters")>
    Public Overridable ReadOnly Property AddedOn As Date Implements ICallCenterParameter.AddedOn
        Get
            ' CDate converts the stored value, so the field must hold something convertible to a
            ' Date when this is read.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    <Description("the name of who changed the parameters last")>
    Public Overridable ReadOnly Property ChangedBy As String Implements ICallCenterParameter.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    <Description("the time of the last change of the parameters")>
    Public Overridable ReadOnly Property ChangedOn As Date Implements ICallCenterParameter.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Read-only and converted with CLng; a field holding Nothing reads as 0 through VB's
    ''' conversion.
    ''' </summary>
    <Description("the concurrency identifier")>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICallCenterParameter.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' The VIP rule code is declared after the audit fields and is also listed last in the
    ''' PropertyDescriptors order, so the two places agree.
    ''' </summary>
    <Description("the vip rule code")>
    Public Overridable Property VipRuleCode As ICode Implements ICallCenterParameter.VipRuleCode
        Get
            Return CType(Getter("VipRuleCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("VipRuleCode", Value)
        End Set
    End Property

    Public Property VipRuleCodeString As String
        Get
            Return CStr(Getter("VipRuleCode", True))
        End Get
        Set(Value As String)
            ' Same lookup as the other companions: VipRuleCode.List finds the code for the given
            ' text, and the result is stored through the ICode property.
            VipRuleCode = VipRuleCode.List(Value).ToCodeObject()
        End Set
    End Property

#End Region

#Region "Methods : Static"

    ''' <summary>
    ''' Shared, so it needs no instance. It asks the application for the API type registered for
    ''' ICallCenterParameter and fetches that type's properties through the type cache with a
    ''' BindableAttribute(True) filter. It then sorts them with PropertyDescriptorCollection.Sort,
    ''' which puts the listed names first in array order and the rest in default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The name array sets the order bound views show. When a property is added or renamed, it
        ' must be added here under its exact name, or it will fall after the listed ones in
        ' default order.
        Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICallCenterParameter)), New Attribute() {New BindableAttribute(True)}).
            Sort(New String() {"OrganizationId", "OrganizationUnitId", "MessageRuleCode", "ReportUrl", "ProductUrl", "SearchUrl",
                  "DirectoryUrl", "DefaultOptionCode1", "DefaultOptionCode2", "DefaultOptionCode3", "DefaultOptionUrl1",
                  "DefaultOptionUrl2", "DefaultOptionUrl3", "CommitteesUrl", "ActivitiesUrl", "ContactsUrl",
                  "MembershipUrl", "ProductsUrl", "MeetingsUrl", "SubscriptionUrl", "ShowUrl", "SurveyUrl",
                  "LdapServerTypeCode", "MembershipRuleCode", "LdapDirectoryUrl", "AddedBy", "AddedOn", "ChangedBy",
                  "ChangedOn", "ConcurrencyId", "VipRuleCode"})
    End Function

#End Region

End Class

End Namespace
