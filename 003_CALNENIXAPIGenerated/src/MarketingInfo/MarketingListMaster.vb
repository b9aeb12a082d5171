' Models one marketing list record as a BusinessObject whose values mostly live in the base
' class's keyed store. Each stored property casts what Getter returns under its key, and each
' assignment goes to Setter under the same key. Code-valued attributes appear twice: as an ICode
' object, and as a string form whose setter looks the text up through the current code object's
' list and then assigns through the object property. A few values, such as LoadXRecords, the query
' code lists, ListQuerySql and TRSJobId, are kept in Friend fields instead and never reach the
' store. Related collections are read-only, four operations throw NotImplementedException at this
' level, and a Shared method returns bindable property descriptors in a fixed order.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.MetaDataInfo

Namespace MarketingInfo


''' <summary>
''' Each stored property reads and writes its value through Getter and Setter under a string key.
''' The key, not the property name, selects the value, so renaming a property must keep its key.
''' Code values come in pairs: an ICode object and a *String form.
''' </summary>
<Serializable(), Description("Marketing List Master")> _
Public Class MarketingListMaster
    Inherits BusinessObject

    Implements CALNENIX.API.MarketingInfo.IMarketingListMaster


#Region "Constructors"
    ''' <summary>
    ''' Each constructor only forwards to the BusinessObject constructor that takes the same
    ''' parameters. VB then runs this class's field initializers, so _LoadXRecords, _AbortYErrors
    ''' and _ListQuerySql hold String.Empty once any constructor returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The class keeps no reference of its own to Container; only the base constructor receives it.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' This builds the object over an existing DataRow that belongs to the given container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Container and Row reach only the base constructor, and nothing in this class checks that
        ' the row has the columns the property keys expect.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Schema reaches only the base constructor, and unlike the two overloads above this one takes
    ''' no container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The runtime calls this constructor signature when an ISerializable object is deserialized.
    ''' Removing it breaks that path.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' As in every overload, field initializers run after the base call. The three String.Empty
        ' fields therefore read empty after deserialization, whatever the base restored. The
        ' ICodeList fields, _QueryNoOFRecords, _ModifiedUsageLimit, _ShowUsageExhaustedFlag and
        ' _TRSJobId have no initializers and are not touched by this constructor.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' This names the collection type that holds instances of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' A Type is returned rather than an instance, so reading this creates no collection.
            ' Code that holds only a BusinessObject reference gets MarketingListMasters through
            ' this override.
            Return GetType(MarketingListMasters)
        End Get
    End Property

    ''' <summary>
    ''' The Implements clause binds the property to the interface member it names, not to a member
    ''' of the same name. Because the property is Overridable, a call made through
    ''' IMarketingListMaster also reaches any subclass override.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OrganizationId
        Get
            ' Option Strict On requires the explicit CType on the Object that Getter returns. A
            ' Nothing value passes through as Nothing for a String.
            Return CType(Me.Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            ' The String goes to Setter as given. Nothing and String.Empty stay different values,
            ' and this class neither trims nor checks either one.
            Me.Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' OrganizationUnitId has its own key and is not derived from OrganizationId, so setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' The cast throws InvalidCastException if the stored object does not implement ICode. Nothing
    ''' comes back as Nothing, and the CreationMethodCodeString setter cannot work from Nothing.
    ''' </summary>
    Public Overridable Property CreationMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CreationMethodCode
        Get
            Return CType(Me.Getter("CreationMethodCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("CreationMethodCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Every *CodeString property below follows this pattern. The getter reads the store directly
    ''' and skips any override of CreationMethodCode, while the setter goes through it. Unlike the
    ''' code property, this one is not Overridable.
    ''' </summary>
    Public Property CreationMethodCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CreationMethodCodeString
        Get
            ' The getter uses the same key as CreationMethodCode plus a True second argument, so
            ' both views come from one stored entry and there is no separate
            ' CreationMethodCodeString key.
            Return CType(Me.Getter("CreationMethodCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            ' The value is looked up in the list of the current code object, so CreationMethodCode
            ' must not be Nothing here, or the call throws NullReferenceException. The result is
            ' assigned through the Overridable CreationMethodCode property, so an override of that
            ' setter also runs when a string is assigned.
            Me.CreationMethodCode = Me.CreationMethodCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ListSourceCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListSourceCode
        Get
            Return CType(Me.Getter("ListSourceCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ListSourceCode", Value)
        End Set
    End Property

    Public Property ListSourceCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListSourceCodeString
        Get
            Return CType(Me.Getter("ListSourceCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            ' Example: with ListSourceCode holding a code object, assigning "X" calls List("X") on
            ' that object and takes ToCodeObject of the result. That result is assigned back
            ' through ListSourceCode, which stores it under "ListSourceCode". A later read of
            ' ListSourceCodeString goes through Getter("ListSourceCode", True).
            Me.ListSourceCode = Me.ListSourceCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property DepartmentCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.DepartmentCode
        Get
            Return CType(Me.Getter("DepartmentCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("DepartmentCode", Value)
        End Set
    End Property

    Public Property DepartmentCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.DepartmentCodeString
        Get
            Return CType(Me.Getter("DepartmentCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            ' The lookup runs against the list reached from the current DepartmentCode. A
            ' department can therefore be switched by text only after some code object has been
            ' stored under this key.
            Me.DepartmentCode = Me.DepartmentCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' CampaignCode has its own key, and no code in this class links it to the record's related
    ''' lists or exclusion settings.
    ''' </summary>
    Public Overridable Property CampaignCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CampaignCode
        Get
            Return CType(Me.Getter("CampaignCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("CampaignCode", Value)
        End Set
    End Property

    Public Property CampaignCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CampaignCodeString
        Get
            Return CType(Me.Getter("CampaignCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.CampaignCode = Me.CampaignCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' This is free text under the "Description" key. The Description attribute on the class is
    ''' separate metadata, and this property does not read it.
    ''' </summary>
    Public Overridable Property Description() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.Description
        Get
            Return CType(Me.Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property ListCost() As Decimal Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListCost
        Get
            ' If Getter returns Nothing, CType yields 0, so an unset cost reads as 0 and looks the
            ' same as a real zero. A DBNull or another non-numeric object makes the cast throw
            ' InvalidCastException. The Long and Integer counters below behave the same way.
            Return CType(Me.Getter("ListCost"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            ' The Decimal is stored as given, with no rounding or sign check, so this setter
            ' accepts a negative cost.
            Me.Setter("ListCost", Value)
        End Set
    End Property

    Public Overridable Property ListCreationDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListCreationDate
        Get
            ' If Getter returns Nothing, CType yields Date.MinValue, 1/1/0001, instead of failing.
            ' Callers checking for a missing date must test for that value.
            Return CType(Me.Getter("ListCreationDate"), Date)
        End Get
        Set(ByVal Value As Date)
            ' The full Date value is stored, including any time part. A caller who wants only the
            ' day must strip the time before assigning.
            Me.Setter("ListCreationDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' An unset expiration also reads as 1/1/0001. A test such as ListExpirationDate &lt; Today
    ''' then returns True for a list that never had an expiration, so compare with Date.MinValue
    ''' first.
    ''' </summary>
    Public Overridable Property ListExpirationDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListExpirationDate
        Get
            Return CType(Me.Getter("ListExpirationDate"), Date)
        End Get
        Set(ByVal Value As Date)
            ' Nothing here compares the expiration with ListCreationDate, so this setter accepts
            ' an expiration earlier than the creation date.
            Me.Setter("ListExpirationDate", Value)
        End Set
    End Property

    Public Overridable Property ExcludeRemovalFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExcludeRemovalFlag
        Get
            ' If Getter returns Nothing, CType yields False, so an unset flag reads as False.
            Return CType(Me.Getter("ExcludeRemovalFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            ' This Boolean is independent of the use flags and counters, and setting it writes no
            ' other key.
            Me.Setter("ExcludeRemovalFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The CType on Object goes through the runtime's ToLong conversion, which accepts any boxed
    ''' numeric and numeric text. A stored Integer 5 reads as 5, and a stored string "12" reads as
    ''' 12.
    ''' </summary>
    Public Overridable Property RecordsUploaded() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RecordsUploaded
        Get
            Return CType(Me.Getter("RecordsUploaded"), Long)
        End Get
        Set(ByVal Value As Long)
            ' RecordsUploaded and RecordsRejected are stored separately, and no code here keeps
            ' RecordsRejected at or below RecordsUploaded.
            Me.Setter("RecordsUploaded", Value)
        End Set
    End Property

    Public Overridable Property RecordsRejected() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RecordsRejected
        Get
            Return CType(Me.Getter("RecordsRejected"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("RecordsRejected", Value)
        End Set
    End Property

    ''' <summary>
    ''' CustomersReferenced, ProspectsReferenced and NewProspectsAdded are three independent keys,
    ''' and this class computes no total or relation among them.
    ''' </summary>
    Public Overridable Property CustomersReferenced() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CustomersReferenced
        Get
            Return CType(Me.Getter("CustomersReferenced"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("CustomersReferenced", Value)
        End Set
    End Property

    Public Overridable Property ProspectsReferenced() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ProspectsReferenced
        Get
            Return CType(Me.Getter("ProspectsReferenced"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ProspectsReferenced", Value)
        End Set
    End Property

    Public Overridable Property NewProspectsAdded() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.NewProspectsAdded
        Get
            Return CType(Me.Getter("NewProspectsAdded"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("NewProspectsAdded", Value)
        End Set
    End Property

    ''' <summary>
    ''' A Long holds counts past Integer.MaxValue, 2147483647, without overflow. The *UseNumber
    ''' values further down are Integer and cannot hold that much.
    ''' </summary>
    Public Overridable Property RemovalsRejected() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RemovalsRejected
        Get
            Return CType(Me.Getter("RemovalsRejected"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("RemovalsRejected", Value)
        End Set
    End Property

    ''' <summary>
    ''' UsageLimitCode is stored on its own. Assigning it does not set ModifiedUsageLimit, a
    ''' separate field that callers change themselves.
    ''' </summary>
    Public Overridable Property UsageLimitCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.UsageLimitCode
        Get
            Return CType(Me.Getter("UsageLimitCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("UsageLimitCode", Value)
        End Set
    End Property

    Public Property UsageLimitCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.UsageLimitCodeString
        Get
            Return CType(Me.Getter("UsageLimitCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            ' As in the other *CodeString setters, Value is not checked before the lookup. What
            ' happens with unknown text depends on the code object's List, not on this class.
            Me.UsageLimitCode = Me.UsageLimitCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Each channel keeps a flag and a count under two keys, and each setter writes only its own
    ''' key. Setting MailUseFlag to False therefore leaves MailUseNumber as it was.
    ''' </summary>
    Public Overridable Property MailUseFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.MailUseFlag
        Get
            Return CType(Me.Getter("MailUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("MailUseFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' CType to Integer throws OverflowException when the stored value is a Long outside the
    ''' Integer range, for example 3000000000; it does not truncate.
    ''' </summary>
    Public Overridable Property MailUseNumber() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.MailUseNumber
        Get
            Return CType(Me.Getter("MailUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("MailUseNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The phone pair follows the same rule as the mail pair: flag and count are stored and set
    ''' independently.
    ''' </summary>
    Public Overridable Property PhoneUseFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.PhoneUseFlag
        Get
            Return CType(Me.Getter("PhoneUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("PhoneUseFlag", Value)
        End Set
    End Property

    Public Overridable Property PhoneUseNumber() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.PhoneUseNumber
        Get
            Return CType(Me.Getter("PhoneUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("PhoneUseNumber", Value)
        End Set
    End Property

    Public Overridable Property FaxUseFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.FaxUseFlag
        Get
            Return CType(Me.Getter("FaxUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("FaxUseFlag", Value)
        End Set
    End Property

    Public Overridable Property FaxUseNumber() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.FaxUseNumber
        Get
            Return CType(Me.Getter("FaxUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("FaxUseNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The email pair follows the same rule, and an unset EmailUseNumber reads as 0, the same as a
    ''' real count of zero.
    ''' </summary>
    Public Overridable Property EmailUseFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.EmailUseFlag
        Get
            Return CType(Me.Getter("EmailUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("EmailUseFlag", Value)
        End Set
    End Property

    Public Overridable Property EmailUseNumber() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.EmailUseNumber
        Get
            Return CType(Me.Getter("EmailUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("EmailUseNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The combined pair is stored on its own, not derived from the mail, phone, fax and email
    ''' pairs. Changing those pairs leaves CombinedUseFlag and CombinedUseNumber as they were.
    ''' </summary>
    Public Overridable Property CombinedUseFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CombinedUseFlag
        Get
            Return CType(Me.Getter("CombinedUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("CombinedUseFlag", Value)
        End Set
    End Property

    Public Overridable Property CombinedUseNumber() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CombinedUseNumber
        Get
            Return CType(Me.Getter("CombinedUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("CombinedUseNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Comments is plain text under its own key, kept apart from Description.
    ''' </summary>
    Public Overridable Property Comments() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.Comments
        Get
            Return CType(Me.Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' UsageExhaustedFlag is stored, while ShowUsageExhaustedFlag further down is a Friend field.
    ''' Setting this one leaves that field unchanged.
    ''' </summary>
    Public Overridable Property UsageExhaustedFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.UsageExhaustedFlag
        Get
            Return CType(Me.Getter("UsageExhaustedFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("UsageExhaustedFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Setting the flag writes only "ListDeletedFlag". ListDeletedDate and ListDeletedOperator must
    ''' be assigned separately to record when the list was deleted and by whom.
    ''' </summary>
    Public Overridable Property ListDeletedFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListDeletedFlag
        Get
            Return CType(Me.Getter("ListDeletedFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("ListDeletedFlag", Value)
        End Set
    End Property

    Public Overridable Property ListDeletedDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListDeletedDate
        Get
            ' The same Nothing-to-1/1/0001 rule applies, so a list that is not deleted can still
            ' return a date here. The flag, not the date, tells whether the list was deleted.
            Return CType(Me.Getter("ListDeletedDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ListDeletedDate", Value)
        End Set
    End Property

    Public Overridable Property ListDeletedOperator() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListDeletedOperator
        Get
            Return CType(Me.Getter("ListDeletedOperator"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ListDeletedOperator", Value)
        End Set
    End Property

    ''' <summary>
    ''' ListFilePath is stored as text only; this class neither opens the path nor checks that it
    ''' exists.
    ''' </summary>
    Public Overridable Property ListFilePath() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListFilePath
        Get
            Return CType(Me.Getter("ListFilePath"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ListFilePath", Value)
        End Set
    End Property

    ''' <summary>
    ''' ListQueryName is stored, while ListQuerySql below lives in a field, and this class does not
    ''' keep the two in step.
    ''' </summary>
    Public Overridable Property ListQueryName() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListQueryName
        Get
            Return CType(Me.Getter("ListQueryName"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ListQueryName", Value)
        End Set
    End Property

    ''' <summary>
    ''' SubmittedJobId is a stored Long with a setter. TRSJobId near the end is a separate field
    ''' that has no setter.
    ''' </summary>
    Public Overridable Property SubmittedJobId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.SubmittedJobId
        Get
            Return CType(Me.Getter("SubmittedJobId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("SubmittedJobId", Value)
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so callers cannot assign this through the property. The same holds for
    ''' the other audit values and ConcurrencyId.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.AddedBy
        Get
            Return CType(Me.Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.AddedOn
        Get
            ' An unset AddedOn reads as 1/1/0001 under the same CType rule as the other dates, and
            ' ChangedOn behaves the same way.
            Return CType(Me.Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ConcurrencyId
        Get
            ' ConcurrencyId reads 0 when unset. It has no setter here, so its value changes only
            ' through the store.
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' The property is read-only, so the child collection itself cannot be swapped through it.
    ''' </summary>
    Public Overridable ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingListDetails Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.Details
        Get
            Return CType(Me.Getter("Details"), CALNENIX.API.MarketingInfo.IMarketingListDetails)
        End Get
    End Property

    ''' <summary>
    ''' Each collection is cast to its own interface. A stored object that does not implement that
    ''' interface throws InvalidCastException, and Nothing is returned as Nothing, so callers should
    ''' check before iterating.
    ''' </summary>
    Public Overridable ReadOnly Property ServeHistories() As CALNENIX.API.MarketingInfo.IMarketingListServeHistories Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ServeHistories
        Get
            Return CType(Me.Getter("ServeHistories"), CALNENIX.API.MarketingInfo.IMarketingListServeHistories)
        End Get
    End Property

    Public Overridable ReadOnly Property MailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.MailMasters
        Get
            Return CType(Me.Getter("MailMasters"), CALNENIX.API.MarketingInfo.IMarketingMailMasters)
        End Get
    End Property

    ''' <summary>
    ''' RelatedLists, ExcludedListsInfo and CombinedListsInfo share the IMarketingRelatedLists type
    ''' but use three different keys, so they are three separate values.
    ''' </summary>
    Public Overridable ReadOnly Property RelatedLists() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RelatedLists
        Get
            Return CType(Me.Getter("RelatedLists"), CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
        End Get
    End Property

    Public Overridable Property ListCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListCode
        Get
            Return CType(Me.Getter("ListCode"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ListCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Setting ListCategory writes only that key. ListCategoryInfo is read from its own key, and no
    ''' code in this class refreshes it.
    ''' </summary>
    Public Overridable Property ListCategory() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListCategory
        Get
            Return CType(Me.Getter("ListCategory"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ListCategory", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property ListCategoryInfo() As CALNENIX.API.MarketingInfo.IMarketingListMapMasters Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListCategoryInfo
        Get
            Return CType(Me.Getter("ListCategoryInfo"), CALNENIX.API.MarketingInfo.IMarketingListMapMasters)
        End Get
    End Property

    ''' <summary>
    ''' This flag is stored like the other Booleans, and an unset value reads as False; no code in
    ''' this class acts on it.
    ''' </summary>
    Public Overridable Property SendToLyrisFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.SendToLyrisFlag
        Get
            Return CType(Me.Getter("SendToLyrisFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("SendToLyrisFlag", Value)
        End Set
    End Property

    Public Overridable Property RegenerationFrequencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RegenerationFrequencyCode
        Get
            Return CType(Me.Getter("RegenerationFrequencyCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("RegenerationFrequencyCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' This follows the *CodeString pattern. Reading needs no code object because only Getter is
    ''' called, but setting dereferences RegenerationFrequencyCode.
    ''' </summary>
    Public Property RegenerationFrequencyCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.RegenerationFrequencyCodeString
        Get
            Return CType(Me.Getter("RegenerationFrequencyCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.RegenerationFrequencyCode = Me.RegenerationFrequencyCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbors, this code property has no Code suffix, and its companion adds only
    ''' String. Both still use the one key shown in their Getter and Setter calls.
    ''' </summary>
    Public Overridable Property LyrisTemplate() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.LyrisTemplate
        Get
            Return CType(Me.Getter("LyrisTemplate"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("LyrisTemplate", Value)
        End Set
    End Property

    Public Property LyrisTemplateString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.LyrisTemplateString
        Get
            Return CType(Me.Getter("LyrisTemplate", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.LyrisTemplate = Me.LyrisTemplate.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ListOwner() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListOwner
        Get
            Return CType(Me.Getter("ListOwner"), String)
        End Get
        Set(ByVal Value As String)
            ' Setting ListOwner stores the text only. ListOwnerInfo has a separate key, and this
            ' class does not look the user up.
            Me.Setter("ListOwner", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property ListOwnerInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListOwnerInfo
        Get
            Return CType(Me.Getter("ListOwnerInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
        End Get
    End Property

    ''' <summary>
    ''' This value is held in a field rather than passed through Setter, and it is not in the
    ''' PropertyDescriptors order list. It starts as String.Empty, so it reads as empty, not
    ''' Nothing, on a new instance.
    ''' </summary>
    Friend _LoadXRecords As String = String.Empty
    ''' <summary>
    ''' Assigning Nothing leaves the field as Nothing, so the String.Empty start holds only until a
    ''' caller sets a value.
    ''' </summary>
    Public Overridable Property LoadXRecords() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.LoadXRecords
        Get
            Return _LoadXRecords
        End Get
        Set(ByVal Value As String)
            _LoadXRecords = Value
        End Set
    End Property

    ''' <summary>
    ''' This uses the same storage as _LoadXRecords: a Friend field that starts as String.Empty,
    ''' open to any code in this assembly and outside the keyed store.
    ''' </summary>
    Friend _AbortYErrors As String = String.Empty
    Public Overridable Property AbortYErrors() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.AbortYErrors
        Get
            Return _AbortYErrors
        End Get
        Set(ByVal Value As String)
            _AbortYErrors = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a field outside Getter and Setter. It stays Nothing until something assigns a code
    ''' list, so callers must check before use. The same applies to QueryCategoryField and
    ''' QueryCategoryName.
    ''' </summary>
    Friend _QueryCategoryCode As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' The type is ICodeList, not ICode, and there is no string companion, so the whole list is
    ''' assigned rather than resolved from text.
    ''' </summary>
    Public Overridable Property QueryCategoryCode() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.QueryCategoryCode
        Get
            Return _QueryCategoryCode
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICodeList)
            _QueryCategoryCode = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain field that starts at 0. It is not read from the store.
    ''' </summary>
    Friend _QueryNoOFRecords As Long
    Public Overridable Property QueryNoOFRecords() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.QueryNoOFRecords
        Get
            Return _QueryNoOFRecords
        End Get
        Set(ByVal Value As Long)
            _QueryNoOFRecords = Value
        End Set
    End Property

    Friend _QueryCategoryField As CALNENIX.API.Core.ICodeList
    Public Overridable Property QueryCategoryField() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.QueryCategoryField
        Get
            Return _QueryCategoryField
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICodeList)
            _QueryCategoryField = Value
        End Set
    End Property

    Friend _QueryCategoryName As CALNENIX.API.Core.ICodeList
    Public Overridable Property QueryCategoryName() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.QueryCategoryName
        Get
            Return _QueryCategoryName
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICodeList)
            _QueryCategoryName = Value
        End Set
    End Property

    Public Overridable ReadOnly Property ExcludedListsInfo() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExcludedListsInfo
        Get
            Return CType(Me.Getter("ExcludedListsInfo"), CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
        End Get
    End Property

    Public Overridable ReadOnly Property CombinedListsInfo() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CombinedListsInfo
        Get
            Return CType(Me.Getter("CombinedListsInfo"), CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
        End Get
    End Property

    ''' <summary>
    ''' The segment flag and the segment name are two keys. Neither setter clears the other, so a
    ''' name can remain while the flag is False.
    ''' </summary>
    Public Overridable Property LyrisSegmentFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.LyrisSegmentFlag
        Get
            Return CType(Me.Getter("LyrisSegmentFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("LyrisSegmentFlag", Value)
        End Set
    End Property

    Public Overridable Property LyrisSegmentName() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.LyrisSegmentName
        Get
            Return CType(Me.Getter("LyrisSegmentName"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("LyrisSegmentName", Value)
        End Set
    End Property

    ''' <summary>
    ''' QueryCustomerField is a stored string, separate from the field-backed query lists above.
    ''' </summary>
    Public Overridable Property QueryCustomerField() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.QueryCustomerField
        Get
            Return CType(Me.Getter("QueryCustomerField"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("QueryCustomerField", Value)
        End Set
    End Property

    ''' <summary>
    ''' The saved-query collection is cast to IMetadataSavedQuerys. Nothing returns Nothing, and a
    ''' stored object of another type throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property MetaQueryInfo() As CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.MetaQueryInfo
        Get
            Return CType(Me.Getter("MetaQueryInfo"), CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
        End Get
    End Property

    ''' <summary>
    ''' This is a field, not a stored value. It starts as String.Empty until assigned.
    ''' </summary>
    Friend _ListQuerySql As String = String.Empty
    ''' <summary>
    ''' ListQuerySql is returned exactly as assigned; this class neither builds it from
    ''' ListQueryName nor runs it.
    ''' </summary>
    Public Overridable Property ListQuerySql() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListQuerySql
        Get
            Return _ListQuerySql
        End Get
        Set(ByVal Value As String)
            _ListQuerySql = Value
        End Set
    End Property

    Public Overridable Property PromotionalCommunicationListFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.PromotionalCommunicationListFlag
        Get
            Return CType(Me.Getter("PromotionalCommunicationListFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("PromotionalCommunicationListFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' CommunicationPurposeCode and the opt-in codes below each have a *CodeString companion that
    ''' follows the same lookup rule.
    ''' </summary>
    Public Overridable Property CommunicationPurposeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CommunicationPurposeCode
        Get
            Return CType(Me.Getter("CommunicationPurposeCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("CommunicationPurposeCode", Value)
        End Set
    End Property

    Public Property CommunicationPurposeCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.CommunicationPurposeCodeString
        Get
            Return CType(Me.Getter("CommunicationPurposeCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.CommunicationPurposeCode = Me.CommunicationPurposeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OptInInterestAreaCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInInterestAreaCode
        Get
            Return CType(Me.Getter("OptInInterestAreaCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("OptInInterestAreaCode", Value)
        End Set
    End Property

    Public Property OptInInterestAreaCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInInterestAreaCodeString
        Get
            Return CType(Me.Getter("OptInInterestAreaCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.OptInInterestAreaCode = Me.OptInInterestAreaCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property OptInProcessingCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInProcessingCode
        Get
            Return CType(Me.Getter("OptInProcessingCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("OptInProcessingCode", Value)
        End Set
    End Property

    Public Property OptInProcessingCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInProcessingCodeString
        Get
            Return CType(Me.Getter("OptInProcessingCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.OptInProcessingCode = Me.OptInProcessingCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property MemberOnlyFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.MemberOnlyFlag
        Get
            Return CType(Me.Getter("MemberOnlyFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("MemberOnlyFlag", Value)
        End Set
    End Property

    Public Overridable Property ListSubjectCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListSubjectCode
        Get
            Return CType(Me.Getter("ListSubjectCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ListSubjectCode", Value)
        End Set
    End Property

    Public Property ListSubjectCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ListSubjectCodeString
        Get
            Return CType(Me.Getter("ListSubjectCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.ListSubjectCode = Me.ListSubjectCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' This is a plain field that starts as False. Setting it does not write any stored value
    ''' through Setter.
    ''' </summary>
    Friend _ModifiedUsageLimit As Boolean
    ''' <summary>
    ''' The getter returns only the field. Nothing in this class sets it when UsageLimitCode
    ''' changes, so a caller tracking that change must set it.
    ''' </summary>
    Public Overridable Property ModifiedUsageLimit() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ModifiedUsageLimit
        Get
            Return (_ModifiedUsageLimit)
        End Get
        Set(ByVal Value As Boolean)
            _ModifiedUsageLimit = Value
        End Set
    End Property

    ''' <summary>
    ''' DataAnalyzerQueryCategory, BOQueryName and BOParentFolder are three plain stored strings,
    ''' and no code here combines them.
    ''' </summary>
    Public Overridable Property DataAnalyzerQueryCategory() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.DataAnalyzerQueryCategory
        Get
            Return CType(Me.Getter("DataAnalyzerQueryCategory"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("DataAnalyzerQueryCategory", Value)
        End Set
    End Property

    Public Overridable Property BOQueryName() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.BOQueryName
        Get
            Return CType(Me.Getter("BOQueryName"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BOQueryName", Value)
        End Set
    End Property

    Public Overridable Property BOParentFolder() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.BOParentFolder
        Get
            Return CType(Me.Getter("BOParentFolder"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BOParentFolder", Value)
        End Set
    End Property


    ''' <summary>
    ''' HouseholdsReferenced is a Long counter like CustomersReferenced and is not computed from it.
    ''' </summary>
    Public Overridable Property HouseholdsReferenced() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.HouseholdsReferenced
        Get
            Return CType(Me.Getter("HouseholdsReferenced"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("HouseholdsReferenced", Value)
        End Set
    End Property

    Public Overridable Property HouseholdInclusionRuleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.HouseholdInclusionRuleCode
        Get
            Return CType(Me.Getter("HouseholdInclusionRuleCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("HouseholdInclusionRuleCode", Value)
        End Set
    End Property

    Public Property HouseholdInclusionRuleCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.HouseholdInclusionRuleCodeString
        Get
            Return CType(Me.Getter("HouseholdInclusionRuleCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.HouseholdInclusionRuleCode = Me.HouseholdInclusionRuleCode.List(Value).ToCodeObject
        End Set
    End Property


    ''' <summary>
    ''' The exclusion settings (order type, order object, product, time frame and campaign fund
    ''' appeal) are stored separately, and nothing here checks that they agree.
    ''' </summary>
    Public Overridable Property ExclusionOrderTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionOrderTypeCode
        Get
            Return CType(Me.Getter("ExclusionOrderTypeCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ExclusionOrderTypeCode", Value)
        End Set
    End Property

    Public Property ExclusionOrderTypeCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionOrderTypeCodeString
        Get
            Return CType(Me.Getter("ExclusionOrderTypeCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.ExclusionOrderTypeCode = Me.ExclusionOrderTypeCode.List(Value).ToCodeObject
        End Set
    End Property


    Public Overridable Property ExclusionOrderObjectCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionOrderObjectCode
        Get
            Return CType(Me.Getter("ExclusionOrderObjectCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ExclusionOrderObjectCode", Value)
        End Set
    End Property

    Public Property ExclusionOrderObjectCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionOrderObjectCodeString
        Get
            Return CType(Me.Getter("ExclusionOrderObjectCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.ExclusionOrderObjectCode = Me.ExclusionOrderObjectCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' ExcludedProductId reads 0 when unset, the same as a real id of 0.
    ''' </summary>
    Public Overridable Property ExcludedProductId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExcludedProductId
        Get
            Return CType(Me.Getter("ExcludedProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("ExcludedProductId", Value)
        End Set
    End Property

    Public Overridable Property ExclusionTimeFrameCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionTimeFrameCode
        Get
            Return CType(Me.Getter("ExclusionTimeFrameCode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ExclusionTimeFrameCode", Value)
        End Set
    End Property

    Public Property ExclusionTimeFrameCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExclusionTimeFrameCodeString
        Get
            Return CType(Me.Getter("ExclusionTimeFrameCode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            Me.ExclusionTimeFrameCode = Me.ExclusionTimeFrameCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ExcludedCampaignFundAppeal() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ExcludedCampaignFundAppeal
        Get
            Return CType(Me.Getter("ExcludedCampaignFundAppeal"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ExcludedCampaignFundAppeal", Value)
        End Set
    End Property

    ''' <summary>
    ''' A Friend field sits behind a read-only property, so only code in this assembly can change
    ''' it. It starts as False.
    ''' </summary>
    Friend _ShowUsageExhaustedFlag As Boolean
    ''' <summary>
    ''' With no setter, this value is read-only through the interface, and it is independent of the
    ''' stored UsageExhaustedFlag.
    ''' </summary>
    Public Overridable ReadOnly Property ShowUsageExhaustedFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.ShowUsageExhaustedFlag
        Get
            Return (_ShowUsageExhaustedFlag)
        End Get
    End Property

    Public Overridable Property OptInInterestAreaSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInInterestAreaSubcode
        Get
            Return CType(Me.Getter("OptInInterestAreaSubcode"), ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("OptInInterestAreaSubcode", Value)
        End Set
    End Property

    Public Property OptInInterestAreaSubcodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.OptInInterestAreaSubcodeString
        Get
            Return CType(Me.Getter("OptInInterestAreaSubcode", True), String) ' Return the value of the code.
        End Get
        Set(ByVal Value As String)
            ' The subcode is looked up through its own code object, not through
            ' OptInInterestAreaCode, so this class lets the two hold unrelated values.
            Me.OptInInterestAreaSubcode = Me.OptInInterestAreaSubcode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' A Friend field sits behind a read-only property, so only code in this assembly can set it.
    ''' It starts at 0.
    ''' </summary>
    Friend _TRSJobId As Long
    ''' <summary>
    ''' The field is returned as it stands, and reading it never touches the keyed store.
    ''' </summary>
    Public Overridable ReadOnly Property TRSJobId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingListMaster.TRSJobId
        Get
            Return _TRSJobId
        End Get
    End Property

#End Region
#Region "Public Functions"

    ''' <summary>
    ''' At this level the call throws NotImplementedException before touching any state. Because the
    ''' method is Overridable, a caller holding a MarketingListMaster reference reaches a derived
    ''' class's override when one exists.
    ''' </summary>
    Public Overridable Function LoadList(ByVal IsProdMode As Boolean, ByVal IsRegenerateList As Boolean, ByVal Application As String) As String
        Throw New NotImplementedException(" LoadList is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This also throws NotImplementedException, and ExclusionFlag has no effect at this level.
    ''' </summary>
    Public Overridable Sub FilterRelatedObjectsonExclusionFlag(ByVal ExclusionFlag As Boolean)
        Throw New NotImplementedException(" FilterRelatedObjectsonExclusionFlag is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' This throws before any Boolean can be returned, so a caller at this level gets an exception,
    ''' not False.
    ''' </summary>
    Public Overridable Function PurgeList(ByVal PurgeListCode As String) As Boolean
        Throw New NotImplementedException(" PurgeList is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This throws with no upload done, and the three string arguments take effect only in an
    ''' override.
    ''' </summary>
    Public Overridable Function LyrisListUpload(ByVal RUN_MODE As String, ByVal REGENERATE_FLAG As String, ByVal LYRIS_TEMPLATE As String) As String
        Throw New NotImplementedException(" LyrisListUpload is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


#End Region

    ''' <summary>
    ''' Returns the bindable descriptors in the order given by Props. Props lists 67 names: the
    ''' stored properties in declaration order, without the *String companions, the child
    ''' collections or the field-backed values. The method is Shared, so a grid can be bound before
    ''' any instance exists. A new stored property must also be added to Props, or it lands in the
    ''' unordered tail after all listed names. A misspelled name cannot place its property.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        '---------------------------------------
        '--- automatically generated code  ----
        '--- do not change                 ----
        '---------------------------------------
        Dim Props() As String = {"OrganizationId", "OrganizationUnitId", "CreationMethodCode", "ListSourceCode", "DepartmentCode", "CampaignCode", "Description", "ListCost", "ListCreationDate", "ListExpirationDate", "ExcludeRemovalFlag", "RecordsUploaded", "RecordsRejected", "CustomersReferenced", "ProspectsReferenced", "NewProspectsAdded", "RemovalsRejected", "UsageLimitCode", "MailUseFlag", "MailUseNumber", "PhoneUseFlag", "PhoneUseNumber", "FaxUseFlag", "FaxUseNumber", "EmailUseFlag", "EmailUseNumber", "CombinedUseFlag", "CombinedUseNumber", "Comments", "UsageExhaustedFlag", "ListDeletedFlag", "ListDeletedDate", "ListDeletedOperator", "ListFilePath", "ListQueryName", "SubmittedJobId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ListCode", "ListCategory", "SendToLyrisFlag", "RegenerationFrequencyCode", "LyrisTemplate", "ListOwner", "LyrisSegmentFlag", "LyrisSegmentName", "QueryCustomerField", "PromotionalCommunicationListFlag", "CommunicationPurposeCode", "OptInInterestAreaCode", "OptInProcessingCode", "MemberOnlyFlag", "ListSubjectCode", "DataAnalyzerQueryCategory", "BOQueryName", "BOParentFolder", "HouseholdsReferenced", "HouseholdInclusionRuleCode", "ExclusionOrderTypeCode", "ExclusionOrderObjectCode", "ExcludedProductId", "ExclusionTimeFrameCode", "ExcludedCampaignFundAppeal", "OptInInterestAreaSubcode"}

        '--- PropertyDescriptor Attributes  ---
        Dim attributes(0) As System.Attribute
        ' Only one attribute is needed, so the array is declared with upper bound 0.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)


        ' The type comes from IMarketingListMaster rather than from GetType(MarketingListMaster).
        ' The attribute array is passed along with it.
        Dim Props2 As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)), attributes)

        ' Sort puts the descriptors named in Props first, in that order, and every other
        ' descriptor after them in the collection's default order, usually alphabetical. It
        ' returns a new collection and leaves Props2 as it was.
        Return Props2.Sort(Props)
    End Function

End Class

End Namespace
