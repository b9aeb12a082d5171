' Holds one notification record as a BusinessObject whose values live in base-class storage, read
' and written through Getter and Setter under a key equal to the property name. Scalar properties
' convert what Getter returns with CLng, CInt, CBool, CDate or CStr. Each ICode property has a
' String twin that reuses its key, reads through the two-argument Getter and writes by resolving
' text against the current code object's List. Child collections and audit values are read-only,
' two delivery flags sit in plain fields, and the shared PropertyDescriptors function returns the
' bindable properties in a fixed order.
Imports CALNENIX.API.Core

Namespace NotificationServiceInfo
''' <summary>
''' Serializable, together with the SerializationInfo constructor further down, lets the .NET
''' serialization machinery rebuild this object; the Description text is what component-model tools
''' show for the type.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Notificationservice Notification")> _
Public Class NotificationserviceNotification
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification

    ' Property level variables
    Friend _IsEmailNotification As Boolean
    ''' <summary>
    ''' These two flags start as False and back IsEmailNotification and IsMobileNotification. Unlike
    ''' the other interface values, they are ordinary fields rather than Getter/Setter storage. No
    ''' code in this class assigns them; Friend access lets other code in the same assembly set them
    ''' directly.
    ''' </summary>
    Friend _IsMobileNotification As Boolean

#Region "Constructors"
    ''' <summary>
    ''' Creates a detached object with no container, row or schema; all setup is done by the base
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing as the row, so it starts without a
    ''' backing DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow that belongs to the given collection; both arguments go to the
    ''' base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from an ISchema instead of a container; nothing beyond the base
    ''' constructor runs here.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' This signature is the one .NET deserialization calls for ISerializable types; it forwards
    ''' the stored data to the base class, so any new state held outside Getter storage would need
    ''' its own handling there.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the collection's Type rather than an instance, so base-class code can learn which
    ''' container class holds objects of this kind without any stored state.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(NotificationserviceNotifications)
        End Get
    End Property
    ''' <summary>
    ''' If Getter returns Nothing, CLng turns it into 0, so an unset id reads the same as a real 0.
    ''' A DBNull or non-numeric value makes CLng throw InvalidCastException. The setter passes the
    ''' Long to Setter with no range check.
    ''' </summary>
    Public Overridable Property NotificationId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationId
        Get
            Return CLng(Getter("NotificationId"))
        End Get
        Set(ByVal Value As Long)
            Setter("NotificationId", Value)

        End Set
    End Property
    ''' <summary>
    ''' CType only casts here, so Nothing comes back as Nothing, and a stored object that does not
    ''' implement ICode raises InvalidCastException.
    ''' </summary>
    Public Overridable Property OrganizationId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OrganizationId", Value)

        End Set
    End Property
    ''' <summary>
    ''' Text view of OrganizationId. Assigning a string, for example "A", calls List("A") on the
    ''' code object the getter currently returns, converts the match with ToCodeObject, and assigns
    ''' it through the typed property. That property then stores it with Setter under the same
    ''' "OrganizationId" key.
    ''' </summary>
    Public Property OrganizationIdString() As String
        Get
            ' The extra True argument selects the other Getter overload for the same key; CStr
            ' then turns its result into text, or leaves Nothing as Nothing.
            Return CStr(Getter("OrganizationId", True))
        End Get
        Set(ByVal Value As String)
            ' The assignment goes through the Overridable OrganizationId property instead of
            ' calling Setter directly, so a derived class that overrides that setter also sees
            ' changes made as text.
            OrganizationId = OrganizationId.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Same ICode pattern as OrganizationId under its own key; nothing here checks the unit against
    ''' the organization value.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OrganizationUnitId", Value)

        End Set
    End Property
    ''' <summary>
    ''' The text lookup uses the List of the current unit code, not the organization code, so each
    ''' code property resolves strings against its own current value.
    ''' </summary>
    Public Property OrganizationUnitIdString() As String
        Get
            Return CStr(Getter("OrganizationUnitId", True))
        End Get
        Set(ByVal Value As String)
            OrganizationUnitId = OrganizationUnitId.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Stored as an ICode under the "Subsystem" key; the matching String property follows the same
    ''' List lookup.
    ''' </summary>
    Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.Subsystem
        Get
            Return CType(Getter("Subsystem"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("Subsystem", Value)

        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the same "Subsystem" storage as the typed property, so the two never
    ''' disagree.
    ''' </summary>
    Public Property SubsystemString() As String
        Get
            Return CStr(Getter("Subsystem", True))
        End Get
        Set(ByVal Value As String)
            Subsystem = Subsystem.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' CStr leaves a missing value as Nothing rather than an empty string, so callers that compare
    ''' names should allow for Nothing.
    ''' </summary>
    Public Overridable Property NotificationName() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationName
        Get
            Return CStr(Getter("NotificationName"))
        End Get
        Set(ByVal Value As String)
            Setter("NotificationName", Value)

        End Set
    End Property
    ''' <summary>
    ''' Free text passed to Setter as given; no length or content check is made in this class.
    ''' </summary>
    Public Overridable Property NotificationDescription() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationDescription
        Get
            Return CStr(Getter("NotificationDescription"))
        End Get
        Set(ByVal Value As String)
            Setter("NotificationDescription", Value)

        End Set
    End Property
    ''' <summary>
    ''' The run interval is split across four separate integer fields (days, hours, minutes,
    ''' seconds). This class never adds them into one span, so any total is built from all four
    ''' parts. Each part reads as 0 when Getter returns Nothing.
    ''' </summary>
    Public Overridable Property IntervalDays() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IntervalDays
        Get
            Return CInt(Getter("IntervalDays"))
        End Get
        Set(ByVal Value As Integer)
            Setter("IntervalDays", Value)

        End Set
    End Property
    Public Overridable Property IntervalHours() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IntervalHours
        Get
            Return CInt(Getter("IntervalHours"))
        End Get
        Set(ByVal Value As Integer)
            Setter("IntervalHours", Value)

        End Set
    End Property
    Public Overridable Property IntervalMinutes() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IntervalMinutes
        Get
            Return CInt(Getter("IntervalMinutes"))
        End Get
        Set(ByVal Value As Integer)
            Setter("IntervalMinutes", Value)

        End Set
    End Property
    ''' <summary>
    ''' Last of the four run-interval parts; like the others, any Integer, including a negative one,
    ''' is passed to Setter unchecked.
    ''' </summary>
    Public Overridable Property IntervalSeconds() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IntervalSeconds
        Get
            Return CInt(Getter("IntervalSeconds"))
        End Get
        Set(ByVal Value As Integer)
            Setter("IntervalSeconds", Value)

        End Set
    End Property
    ''' <summary>
    ''' The cleanup interval has the same four-part shape as the run interval but uses its own keys,
    ''' so changing one interval never touches the other.
    ''' </summary>
    Public Overridable Property CleanupIntervalDays() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CleanupIntervalDays
        Get
            Return CInt(Getter("CleanupIntervalDays"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CleanupIntervalDays", Value)

        End Set
    End Property
    Public Overridable Property CleanupIntervalHours() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CleanupIntervalHours
        Get
            Return CInt(Getter("CleanupIntervalHours"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CleanupIntervalHours", Value)

        End Set
    End Property
    Public Overridable Property CleanupIntervalMinutes() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CleanupIntervalMinutes
        Get
            Return CInt(Getter("CleanupIntervalMinutes"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CleanupIntervalMinutes", Value)

        End Set
    End Property
    Public Overridable Property CleanupIntervalSeconds() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CleanupIntervalSeconds
        Get
            Return CInt(Getter("CleanupIntervalSeconds"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CleanupIntervalSeconds", Value)

        End Set
    End Property
    ''' <summary>
    ''' CBool maps a Nothing from Getter to False, so a record without a stored value reads as
    ''' inactive.
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' A plain public read/write flag; setting it here only stores the value, with no locking or
    ''' cross-check against ActiveFlag.
    ''' </summary>
    Public Overridable Property ProcessRunningFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ProcessRunningFlag
        Get
            Return CBool(Getter("ProcessRunningFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("ProcessRunningFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' Email subject text, stored and returned as is; CStr returns Nothing when no value is held.
    ''' </summary>
    Public Overridable Property EmailSubject() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailSubject
        Get
            Return CStr(Getter("EmailSubject"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailSubject", Value)

        End Set
    End Property
    ''' <summary>
    ''' The template body is kept as one string; no placeholder handling or expansion happens in
    ''' this class.
    ''' </summary>
    Public Overridable Property EmailTemplateBody() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailTemplateBody
        Get
            Return CStr(Getter("EmailTemplateBody"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailTemplateBody", Value)

        End Set
    End Property
    ''' <summary>
    ''' The From, CC, Bcc and Reply-To properties all hold raw strings; no address format or list
    ''' separator is checked before Setter receives them.
    ''' </summary>
    Public Overridable Property EmailFromAddress() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailFromAddress
        Get
            Return CStr(Getter("EmailFromAddress"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailFromAddress", Value)

        End Set
    End Property
    Public Overridable Property EmailCCAddress() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailCCAddress
        Get
            Return CStr(Getter("EmailCCAddress"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailCCAddress", Value)

        End Set
    End Property
    Public Overridable Property EmailBccAddress() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailBccAddress
        Get
            Return CStr(Getter("EmailBccAddress"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailBccAddress", Value)

        End Set
    End Property
    Public Overridable Property EmailReplyToAddress() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailReplyToAddress
        Get
            Return CStr(Getter("EmailReplyToAddress"))
        End Get
        Set(ByVal Value As String)
            Setter("EmailReplyToAddress", Value)

        End Set
    End Property
    ''' <summary>
    ''' Boolean option under its own key; unset reads as False through CBool.
    ''' </summary>
    Public Overridable Property SaveCopyOfMessageFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.SaveCopyOfMessageFlag
        Get
            Return CBool(Getter("SaveCopyOfMessageFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("SaveCopyOfMessageFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' When Getter returns Nothing, CDate yields Date.MinValue instead of failing, so a record that
    ''' has never run cannot be told apart from one that holds that value. A DBNull would make CDate
    ''' throw InvalidCastException.
    ''' </summary>
    Public Overridable Property Lastrun() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.Lastrun
        Get
            Return CDate(Getter("Lastrun"))
        End Get
        Set(ByVal Value As Date)
            Setter("Lastrun", Value)

        End Set
    End Property
    ''' <summary>
    ''' Whole-number day count passed to Setter without a range check; 0 and negative values are
    ''' accepted here.
    ''' </summary>
    Public Overridable Property SendHistoryStorageDays() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.SendHistoryStorageDays
        Get
            Return CInt(Getter("SendHistoryStorageDays"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SendHistoryStorageDays", Value)

        End Set
    End Property
    ''' <summary>
    ''' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so this class
    ''' offers no way to change them. They can only be read from storage.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get

    End Property
    ''' <summary>
    ''' Same CDate rule as Lastrun: a missing value reads as Date.MinValue.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get

    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get

    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get

    End Property
    ''' <summary>
    ''' Read-only Long taken from storage; CLng gives 0 when Getter returns Nothing, and no setter
    ''' is declared here.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get

    End Property
    ''' <summary>
    ''' Child collection returned from the same Getter storage and cast to its interface type. A
    ''' stored object of any other type raises InvalidCastException, and it is left out of the
    ''' PropertyDescriptors name list.
    ''' </summary>
    Public Overridable ReadOnly Property Details() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetails Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.Details
        Get
            Return CType(Getter("Details"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetails)
        End Get

    End Property
    ''' <summary>
    ''' Boolean toggle under its own key; unset reads as False.
    ''' </summary>
    Public Overridable Property TestModeFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.TestModeFlag
        Get
            Return CBool(Getter("TestModeFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("TestModeFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' Header and footer references are ICode values rather than raw text, so the String twins
    ''' below are the way to set them from a code string.
    ''' </summary>
    Public Overridable Property EmailHeaderId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailHeaderId
        Get
            Return CType(Getter("EmailHeaderId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("EmailHeaderId", Value)

        End Set
    End Property
    ''' <summary>
    ''' Like the other String twins, the lookup starts from the header code currently held, so the
    ''' current object supplies the List that the new text is resolved in.
    ''' </summary>
    Public Property EmailHeaderIdString() As String
        Get
            Return CStr(Getter("EmailHeaderId", True))
        End Get
        Set(ByVal Value As String)
            EmailHeaderId = EmailHeaderId.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Footer counterpart of EmailHeaderId, with an identical storage and text-lookup pattern.
    ''' </summary>
    Public Overridable Property EmailFooterId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.EmailFooterId
        Get
            Return CType(Getter("EmailFooterId"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("EmailFooterId", Value)

        End Set
    End Property
    Public Property EmailFooterIdString() As String
        Get
            Return CStr(Getter("EmailFooterId", True))
        End Get
        Set(ByVal Value As String)
            EmailFooterId = EmailFooterId.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Kept as an ICode under "ServiceQueue"; its String twin resolves text through the current
    ''' code's List.
    ''' </summary>
    Public Overridable Property ServiceQueue() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ServiceQueue
        Get
            Return CType(Getter("ServiceQueue"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ServiceQueue", Value)

        End Set
    End Property
    Public Property ServiceQueueString() As String
        Get
            Return CStr(Getter("ServiceQueue", True))
        End Get
        Set(ByVal Value As String)
            ServiceQueue = ServiceQueue.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Although the name suggests a procedure name, the value is typed as ICode, so plain text must
    ''' go through SpNameString to be converted.
    ''' </summary>
    Public Overridable Property SpName() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.SpName
        Get
            Return CType(Getter("SpName"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("SpName", Value)

        End Set
    End Property
    Public Property SpNameString() As String
        Get
            Return CStr(Getter("SpName", True))
        End Get
        Set(ByVal Value As String)
            SpName = SpName.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Same ICode and String-twin arrangement as SpName, under its own key.
    ''' </summary>
    Public Overridable Property PostprocessSpname() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.PostprocessSpname
        Get
            Return CType(Getter("PostprocessSpname"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PostprocessSpname", Value)

        End Set
    End Property
    Public Property PostprocessSpnameString() As String
        Get
            Return CStr(Getter("PostprocessSpname", True))
        End Get
        Set(ByVal Value As String)
            PostprocessSpname = PostprocessSpname.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Third procedure-name code, stored separately from SpName and PostprocessSpname.
    ''' </summary>
    Public Overridable Property CleanupSpname() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CleanupSpname
        Get
            Return CType(Getter("CleanupSpname"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CleanupSpname", Value)

        End Set
    End Property
    Public Property CleanupSpnameString() As String
        Get
            Return CStr(Getter("CleanupSpname", True))
        End Get
        Set(ByVal Value As String)
            CleanupSpname = CleanupSpname.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Boolean read through CBool; this class does not use it to restrict OrganizationUnitId.
    ''' </summary>
    Public Overridable Property SingleOrgUnit() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.SingleOrgUnit
        Get
            Return CBool(Getter("SingleOrgUnit"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("SingleOrgUnit", Value)

        End Set
    End Property
    ''' <summary>
    ''' Read-only child collection cast to its interface. ProcessList, SentMessages and
    ''' AlternateTemplates share this shape and none of them is named in PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property ProcessList() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessList Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.ProcessList
        Get
            Return CType(Getter("ProcessList"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessList)
        End Get

    End Property
    ''' <summary>
    ''' Same read-only collection pattern as ProcessList.
    ''' </summary>
    Public Overridable ReadOnly Property SentMessages() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.SentMessages
        Get
            Return CType(Getter("SentMessages"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages)
        End Get

    End Property
    ''' <summary>
    ''' Same read-only collection pattern as ProcessList.
    ''' </summary>
    Public Overridable ReadOnly Property AlternateTemplates() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.AlternateTemplates
        Get
            Return CType(Getter("AlternateTemplates"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates)
        End Get

    End Property
    ''' <summary>
    ''' The flags and codes from here to NotificationResolvedFlag form the email-side activity and
    ''' contact-tracking settings; each has its own key, and no setter checks one against another.
    ''' </summary>
    Public Overridable Property CreateActivityFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CreateActivityFlag
        Get
            Return CBool(Getter("CreateActivityFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("CreateActivityFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' ICode with a String twin; setting the code does not clear or check
    ''' NotificationActivitySubCode.
    ''' </summary>
    Public Overridable Property NotificationActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationActivityCode
        Get
            Return CType(Getter("NotificationActivityCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationActivityCode", Value)

        End Set
    End Property
    Public Property NotificationActivityCodeString() As String
        Get
            Return CStr(Getter("NotificationActivityCode", True))
        End Get
        Set(ByVal Value As String)
            NotificationActivityCode = NotificationActivityCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Sub-code stored independently of NotificationActivityCode.
    ''' </summary>
    Public Overridable Property NotificationActivitySubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationActivitySubCode
        Get
            Return CType(Getter("NotificationActivitySubCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationActivitySubCode", Value)

        End Set
    End Property
    Public Property NotificationActivitySubCodeString() As String
        Get
            Return CStr(Getter("NotificationActivitySubCode", True))
        End Get
        Set(ByVal Value As String)
            NotificationActivitySubCode = NotificationActivitySubCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Boolean option under its own key; unset reads as False.
    ''' </summary>
    Public Overridable Property CreateContactTrackingRecordFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.CreateContactTrackingRecordFlag
        Get
            Return CBool(Getter("CreateContactTrackingRecordFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("CreateContactTrackingRecordFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' ICode plus String twin, stored separately from its sub-code below.
    ''' </summary>
    Public Overridable Property NotificationCallTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationCallTopicCode
        Get
            Return CType(Getter("NotificationCallTopicCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationCallTopicCode", Value)

        End Set
    End Property
    Public Property NotificationCallTopicCodeString() As String
        Get
            Return CStr(Getter("NotificationCallTopicCode", True))
        End Get
        Set(ByVal Value As String)
            NotificationCallTopicCode = NotificationCallTopicCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' The key is spelled "Subcode", while the mobile counterpart uses "SubCode". Keys are passed
    ''' to Getter and Setter exactly as written, so copy the exact spelling when adding similar
    ''' members.
    ''' </summary>
    Public Overridable Property NotificationCallTopicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationCallTopicSubcode
        Get
            Return CType(Getter("NotificationCallTopicSubcode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationCallTopicSubcode", Value)

        End Set
    End Property
    Public Property NotificationCallTopicSubcodeString() As String
        Get
            Return CStr(Getter("NotificationCallTopicSubcode", True))
        End Get
        Set(ByVal Value As String)
            NotificationCallTopicSubcode = NotificationCallTopicSubcode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Staff assignment held as an ICode, so assigning by text goes through
    ''' NotificationStaffAssignedString and the current value's List.
    ''' </summary>
    Public Overridable Property NotificationStaffAssigned() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationStaffAssigned
        Get
            Return CType(Getter("NotificationStaffAssigned"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationStaffAssigned", Value)

        End Set
    End Property
    Public Property NotificationStaffAssignedString() As String
        Get
            Return CStr(Getter("NotificationStaffAssigned", True))
        End Get
        Set(ByVal Value As String)
            NotificationStaffAssigned = NotificationStaffAssigned.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Same ICode and String-twin pattern under its own key.
    ''' </summary>
    Public Overridable Property NotificationCallTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationCallTypeCode
        Get
            Return CType(Getter("NotificationCallTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationCallTypeCode", Value)

        End Set
    End Property
    Public Property NotificationCallTypeCodeString() As String
        Get
            Return CStr(Getter("NotificationCallTypeCode", True))
        End Get
        Set(ByVal Value As String)
            NotificationCallTypeCode = NotificationCallTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Last email-side tracking value; unset reads as False.
    ''' </summary>
    Public Overridable Property NotificationResolvedFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationResolvedFlag
        Get
            Return CBool(Getter("NotificationResolvedFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("NotificationResolvedFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' Read-only collection cast to its interface, excluded from the PropertyDescriptors name list
    ''' like the other child collections.
    ''' </summary>
    Public Overridable ReadOnly Property WorkflowMetadataList() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadatas Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.WorkflowMetadataList
        Get
            Return CType(Getter("WorkflowMetadataList"), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadatas)
        End Get

    End Property
    ''' <summary>
    ''' Boolean stored by key; setting it does not check WorkflowKey.
    ''' </summary>
    Public Overridable Property WorkflowEnabled() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.WorkflowEnabled
        Get
            Return CBool(Getter("WorkflowEnabled"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("WorkflowEnabled", Value)

        End Set
    End Property
    ''' <summary>
    ''' Free-text key, returned as Nothing when unset.
    ''' </summary>
    Public Overridable Property WorkflowKey() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.WorkflowKey
        Get
            Return CStr(Getter("WorkflowKey"))
        End Get
        Set(ByVal Value As String)
            Setter("WorkflowKey", Value)

        End Set
    End Property
    ''' <summary>
    ''' ICode under its own key; it has no link here to IsEmailNotification or IsMobileNotification,
    ''' which come from separate fields.
    ''' </summary>
    Public Overridable Property NotificationServiceTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.NotificationServiceTypeCode
        Get
            Return CType(Getter("NotificationServiceTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NotificationServiceTypeCode", Value)

        End Set
    End Property
    ''' <summary>
    ''' Text form of the service type, resolved through the current type code's List on assignment.
    ''' </summary>
    Public Property NotificationServiceTypeCodeString() As String
        Get
            Return CStr(Getter("NotificationServiceTypeCode", True))
        End Get
        Set(ByVal Value As String)
            NotificationServiceTypeCode = NotificationServiceTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' The mobile message strings (subject, body, action label, action URL) are stored as given;
    ''' nothing here builds or checks the message.
    ''' </summary>
    Public Overridable Property MobileSubject() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileSubject
        Get
            Return CStr(Getter("MobileSubject"))
        End Get
        Set(ByVal Value As String)
            Setter("MobileSubject", Value)

        End Set
    End Property
    Public Overridable Property MobileTemplateBody() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileTemplateBody
        Get
            Return CStr(Getter("MobileTemplateBody"))
        End Get
        Set(ByVal Value As String)
            Setter("MobileTemplateBody", Value)

        End Set
    End Property
    ''' <summary>
    ''' Label text stored unchanged under "MobileActionLabel".
    ''' </summary>
    Public Overridable Property MobileActionLabel() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileActionLabel
        Get
            Return CStr(Getter("MobileActionLabel"))
        End Get
        Set(ByVal Value As String)
            Setter("MobileActionLabel", Value)

        End Set
    End Property
    ''' <summary>
    ''' Stored as plain text; no URL parsing or validation happens before Setter.
    ''' </summary>
    Public Overridable Property MobileActionURL() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileActionURL
        Get
            Return CStr(Getter("MobileActionURL"))
        End Get
        Set(ByVal Value As String)
            Setter("MobileActionURL", Value)

        End Set
    End Property
    ''' <summary>
    ''' The property name, its storage key and its entry in PropertyDescriptors all use the same
    ''' spelling, so keep the three in step if the name is ever changed. CInt gives 0 when Getter
    ''' returns Nothing.
    ''' </summary>
    Public Overridable Property MobileMessageExpirtationDays() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileMessageExpirtationDays
        Get
            Return CInt(Getter("MobileMessageExpirtationDays"))
        End Get
        Set(ByVal Value As Integer)
            Setter("MobileMessageExpirtationDays", Value)

        End Set
    End Property
    ''' <summary>
    ''' Returns the Friend field, not Getter storage, so its value is whatever other code last
    ''' assigned, or False if nothing has.
    ''' </summary>
    Public Overridable ReadOnly Property IsEmailNotification() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IsEmailNotification
        Get
            Return _IsEmailNotification
        End Get

    End Property
    ''' <summary>
    ''' Same field-backed arrangement as IsEmailNotification.
    ''' </summary>
    Public Overridable ReadOnly Property IsMobileNotification() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.IsMobileNotification
        Get
            Return _IsMobileNotification
        End Get

    End Property
    ''' <summary>
    ''' From here to MobileResolvedFlag, the members mirror the email-side activity and
    ''' contact-tracking settings but use separate keys, so setting one group leaves the other
    ''' unchanged.
    ''' </summary>
    Public Overridable Property MobileCreateActivityFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileCreateActivityFlag
        Get
            Return CBool(Getter("MobileCreateActivityFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("MobileCreateActivityFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' ICode with a String twin, independent of NotificationActivityCode.
    ''' </summary>
    Public Overridable Property MobileActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileActivityCode
        Get
            Return CType(Getter("MobileActivityCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileActivityCode", Value)

        End Set
    End Property
    Public Property MobileActivityCodeString() As String
        Get
            Return CStr(Getter("MobileActivityCode", True))
        End Get
        Set(ByVal Value As String)
            MobileActivityCode = MobileActivityCode.List(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property MobileActivitySubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileActivitySubCode
        Get
            Return CType(Getter("MobileActivitySubCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileActivitySubCode", Value)

        End Set
    End Property
    Public Property MobileActivitySubCodeString() As String
        Get
            Return CStr(Getter("MobileActivitySubCode", True))
        End Get
        Set(ByVal Value As String)
            MobileActivitySubCode = MobileActivitySubCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Shorter name than CreateContactTrackingRecordFlag, but it plays the same role for mobile
    ''' under its own key.
    ''' </summary>
    Public Overridable Property MobileCreateContactTrackingFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileCreateContactTrackingFlag
        Get
            Return CBool(Getter("MobileCreateContactTrackingFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("MobileCreateContactTrackingFlag", Value)

        End Set
    End Property
    Public Overridable Property MobileCallTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileCallTopicCode
        Get
            Return CType(Getter("MobileCallTopicCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileCallTopicCode", Value)

        End Set
    End Property
    Public Property MobileCallTopicCodeString() As String
        Get
            Return CStr(Getter("MobileCallTopicCode", True))
        End Get
        Set(ByVal Value As String)
            MobileCallTopicCode = MobileCallTopicCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Key spelled with a capital C in "SubCode"; it is stored apart from MobileCallTopicCode.
    ''' </summary>
    Public Overridable Property MobileCallTopicSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileCallTopicSubCode
        Get
            Return CType(Getter("MobileCallTopicSubCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileCallTopicSubCode", Value)

        End Set
    End Property
    Public Property MobileCallTopicSubCodeString() As String
        Get
            Return CStr(Getter("MobileCallTopicSubCode", True))
        End Get
        Set(ByVal Value As String)
            MobileCallTopicSubCode = MobileCallTopicSubCode.List(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property MobileCallTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileCallTypeCode
        Get
            Return CType(Getter("MobileCallTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileCallTypeCode", Value)

        End Set
    End Property
    Public Property MobileCallTypeCodeString() As String
        Get
            Return CStr(Getter("MobileCallTypeCode", True))
        End Get
        Set(ByVal Value As String)
            MobileCallTypeCode = MobileCallTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Staff code for the mobile side, set from text through MobileStaffAssignedString.
    ''' </summary>
    Public Overridable Property MobileStaffAssigned() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileStaffAssigned
        Get
            Return CType(Getter("MobileStaffAssigned"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MobileStaffAssigned", Value)

        End Set
    End Property
    Public Property MobileStaffAssignedString() As String
        Get
            Return CStr(Getter("MobileStaffAssigned", True))
        End Get
        Set(ByVal Value As String)
            MobileStaffAssigned = MobileStaffAssigned.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Last mobile tracking value and the last name in the PropertyDescriptors list.
    ''' </summary>
    Public Overridable Property MobileResolvedFlag() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification.MobileResolvedFlag
        Get
            Return CBool(Getter("MobileResolvedFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("MobileResolvedFlag", Value)

        End Set
    End Property
    ''' <summary>
    ''' Builds the descriptor list that data binding uses. It looks up the properties of the type
    ''' that App.GetAPITypeForInterface returns for the interface, passes a Bindable(True) attribute
    ''' array along, and reorders the result by the names below. Being Shared, it needs no instance.
    ''' The String twins are not interface members and are not in the name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Dim Attributes(0) declares one element, index 0, because a VB array bound is the highest
        ' index, not the count.
        Dim Attributes(0) As System.Attribute
        ' Must equal the number of names assigned below. With 64, PropertyNames(PropertyCount - 1)
        ' spans indices 0 to 63. Adding a name without raising this makes the new assignment throw
        ' IndexOutOfRangeException, and raising it without filling the slot leaves a Nothing
        ' entry.
        Const PropertyCount As Integer = 64
        ' Upper bound 63 gives exactly 64 slots, one per name.
        Dim PropertyNames(PropertyCount - 1) As String
        Dim Pdc As System.ComponentModel.PropertyDescriptorCollection

        ' Setup the attributes array
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Sort the property names
        PropertyNames(0) = "NotificationId"
        ' Names follow the declaration order of the scalar and ICode properties, skipping child
        ' collections, String twins and the two field-backed flags.
        PropertyNames(1) = "OrganizationId"
        PropertyNames(2) = "OrganizationUnitId"
        PropertyNames(3) = "Subsystem"
        PropertyNames(4) = "NotificationName"
        PropertyNames(5) = "NotificationDescription"
        PropertyNames(6) = "IntervalDays"
        PropertyNames(7) = "IntervalHours"
        PropertyNames(8) = "IntervalMinutes"
        PropertyNames(9) = "IntervalSeconds"
        PropertyNames(10) = "CleanupIntervalDays"
        PropertyNames(11) = "CleanupIntervalHours"
        PropertyNames(12) = "CleanupIntervalMinutes"
        PropertyNames(13) = "CleanupIntervalSeconds"
        PropertyNames(14) = "ActiveFlag"
        PropertyNames(15) = "ProcessRunningFlag"
        PropertyNames(16) = "EmailSubject"
        PropertyNames(17) = "EmailTemplateBody"
        PropertyNames(18) = "EmailFromAddress"
        PropertyNames(19) = "EmailCCAddress"
        PropertyNames(20) = "EmailBccAddress"
        PropertyNames(21) = "EmailReplyToAddress"
        PropertyNames(22) = "SaveCopyOfMessageFlag"
        PropertyNames(23) = "Lastrun"
        PropertyNames(24) = "SendHistoryStorageDays"
        ' The read-only audit fields are included even though they have no setter, so bound views
        ' still show them in this position.
        PropertyNames(25) = "AddedBy"
        PropertyNames(26) = "AddedOn"
        PropertyNames(27) = "ChangedBy"
        PropertyNames(28) = "ChangedOn"
        PropertyNames(29) = "ConcurrencyId"
        ' TestModeFlag follows ConcurrencyId because Details, declared between them, is a
        ' collection and is skipped.
        PropertyNames(30) = "TestModeFlag"
        PropertyNames(31) = "EmailHeaderId"
        PropertyNames(32) = "EmailFooterId"
        PropertyNames(33) = "ServiceQueue"
        PropertyNames(34) = "SpName"
        PropertyNames(35) = "PostprocessSpname"
        PropertyNames(36) = "CleanupSpname"
        PropertyNames(37) = "SingleOrgUnit"
        ' CreateActivityFlag comes straight after SingleOrgUnit because ProcessList, SentMessages
        ' and AlternateTemplates are skipped.
        PropertyNames(38) = "CreateActivityFlag"
        PropertyNames(39) = "NotificationActivityCode"
        PropertyNames(40) = "NotificationActivitySubCode"
        PropertyNames(41) = "CreateContactTrackingRecordFlag"
        PropertyNames(42) = "NotificationCallTopicCode"
        PropertyNames(43) = "NotificationCallTopicSubcode"
        PropertyNames(44) = "NotificationStaffAssigned"
        PropertyNames(45) = "NotificationCallTypeCode"
        PropertyNames(46) = "NotificationResolvedFlag"
        PropertyNames(47) = "WorkflowEnabled"
        PropertyNames(48) = "WorkflowKey"
        PropertyNames(49) = "NotificationServiceTypeCode"
        PropertyNames(50) = "MobileSubject"
        PropertyNames(51) = "MobileTemplateBody"
        PropertyNames(52) = "MobileActionLabel"
        PropertyNames(53) = "MobileActionURL"
        ' Spelled exactly as the property is declared; a name that differs from a descriptor's
        ' name would not match it when sorting.
        PropertyNames(54) = "MobileMessageExpirtationDays"
        PropertyNames(55) = "MobileCreateActivityFlag"
        PropertyNames(56) = "MobileActivityCode"
        PropertyNames(57) = "MobileActivitySubCode"
        PropertyNames(58) = "MobileCreateContactTrackingFlag"
        PropertyNames(59) = "MobileCallTopicCode"
        PropertyNames(60) = "MobileCallTopicSubCode"
        PropertyNames(61) = "MobileCallTypeCode"
        PropertyNames(62) = "MobileStaffAssigned"
        ' Final slot, index 63. Pdc.Sort with this array returns a new collection whose matching
        ' descriptors appear first in this order, followed by the rest in the collection's
        ' default, usually alphabetical, order. The collection that GetProperties returned is left
        ' unsorted.
        PropertyNames(63) = "MobileResolvedFlag"

        ' Get the properties
        Pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification)), Attributes)

        ' Return the property descriptor collection
        Return Pdc.Sort(PropertyNames)

    End Function

End Class
End Namespace
