' Represents one marketing mail broadcast record as a bindable business object. Every property
' reads and writes a named field through the base class's Getter and Setter, so the string key in
' each accessor is the only link to stored data. Each code-valued property (ICode) has a String
' companion: it reads the same field through Getter's two-argument form, and on set it looks the
' text up in the current code object's List and stores the result through the ICode setter. The
' audit fields and ConcurrencyId are read-only here. PropertyDescriptors returns the bindable
' properties in a fixed order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MarketingInfo


Namespace MarketingInfo
''' <summary>
''' Serializable is paired with the SerializationInfo constructor below, so instances can be rebuilt
''' from a serialized stream. The Description attribute supplies the display text for the type.
''' </summary>
<Description("Marketing Mail Broadcast"), Serializable> _
Public Class MarketingMailBroadcast
    Inherits BusinessObject
    Implements IMarketingMailBroadcast

#Region " Constructors "

    ''' <summary>
    ''' Creates a detached instance with no container, row or schema; all setup is left to the base
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates an instance owned by a collection but with no data row, which the base receives as
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an instance bound to an existing DataRow inside its owning collection, so the Getter
    ''' and Setter calls below work against that row's fields.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container, for callers that have a schema
    ''' definition but no collection.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: the SerializationInfo and StreamingContext go unchanged to the
    ''' base, which restores the field values that the properties read.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


    ''' <summary>
    ''' Names MarketingMailBroadcasts as the collection type for this object, which matches the
    ''' IBusinessObjectCollection argument the constructors accept.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(MarketingMailBroadcasts)
        End Get
    End Property


#Region " Organization - 0 "


#Region " OrganizationId - 1 "

    ''' <summary>
    ''' Every property in this class follows the same pattern: the getter and setter pass the same
    ''' field-name string to the base. If the property is renamed without changing the string, or
    ''' the string without the property, it stops reaching its stored field.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements IMarketingMailBroadcast.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Organization Unit - 2 "


#Region " OrganizationUnitId - 3 "

    ''' <summary>
    ''' Same field pattern as OrganizationId, keyed on "OrganizationUnitId"; the two are stored
    ''' independently and nothing here checks one against the other.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements IMarketingMailBroadcast.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Key Code - 4 "


#Region " KeyCode - 5 "

    ''' <summary>
    ''' Plain string field; this class applies no format or length rule to KeyCode, so any such
    ''' check lives outside the code shown here.
    ''' </summary>
    Public Overridable Property KeyCode() As String Implements IMarketingMailBroadcast.KeyCode
        Get
            Return Getter("KeyCode")
        End Get
        Set(ByVal Value As String)
            Setter("KeyCode", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Broadcast Billing Code - 6 "


#Region " BroadcastBillingCode - 7 "

    ''' <summary>
    ''' String field read and written as given; no lookup or conversion happens here, unlike the
    ''' ICode properties further down.
    ''' </summary>
    Public Overridable Property BroadcastBillingCode() As String Implements IMarketingMailBroadcast.BroadcastBillingCode
        Get
            Return Getter("BroadcastBillingCode")
        End Get
        Set(ByVal Value As String)
            Setter("BroadcastBillingCode", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Broadcast Start date - 8 "


#Region " BroadcastStartdate - 9 "

    ''' <summary>
    ''' DateTime-typed field: the setter passes a DateTime value, not text, to Setter under the key
    ''' "BroadcastStartdate".
    ''' </summary>
    Public Overridable Property BroadcastStartdate() As DateTime Implements IMarketingMailBroadcast.BroadcastStartdate
        Get
            Return Getter("BroadcastStartdate")
        End Get
        Set(ByVal Value As DateTime)
            Setter("BroadcastStartdate", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Alt Fax File - 10 "


#Region " AltFaxFile - 11 "

    ''' <summary>
    ''' File reference kept as a plain string; nothing here checks that the file exists.
    ''' </summary>
    Public Overridable Property AltFaxFile() As String Implements IMarketingMailBroadcast.AltFaxFile
        Get
            Return Getter("AltFaxFile")
        End Get
        Set(ByVal Value As String)
            Setter("AltFaxFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax Cover Sheet - 12 "


#Region " FaxCoverSheet - 13 "

    ''' <summary>
    ''' String field that is kept apart from FaxCoverSheetCode below; setting one does not change
    ''' the other.
    ''' </summary>
    Public Overridable Property FaxCoverSheet() As String Implements IMarketingMailBroadcast.FaxCoverSheet
        Get
            Return Getter("FaxCoverSheet")
        End Get
        Set(ByVal Value As String)
            Setter("FaxCoverSheet", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax Cover Sheet Code - 14 "


#Region " FaxCoverSheetCode - 15 "

    ''' <summary>
    ''' Code-valued field: the getter returns whatever ICode the base holds under
    ''' "FaxCoverSheetCode", and the setter stores the given ICode object directly.
    ''' </summary>
    Public Overridable Property FaxCoverSheetCode() As ICode Implements IMarketingMailBroadcast.FaxCoverSheetCode
        Get
            Return Getter("FaxCoverSheetCode")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxCoverSheetCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Text view of FaxCoverSheetCode. Reads and writes go to the same "FaxCoverSheetCode" field,
    ''' so a change made through either property shows in the other.
    ''' </summary>
    Public Property FaxCoverSheetCodeString() As String Implements IMarketingMailBroadcast.FaxCoverSheetCodeString
        Get
            ' The second argument True selects Getter's other overload for the same key, which is
            ' how this String form is produced from the stored code.
            Return Getter("FaxCoverSheetCode", True)
        End Get
        Set(ByVal Value As String)
            ' For example, assigning "A" calls List("A") on the current FaxCoverSheetCode and
            ' converts the match with ToCodeObject. The result is then assigned to
            ' FaxCoverSheetCode, so it reaches Setter under the same key. The current code object
            ' must be non-Nothing, because its List is what performs the lookup.
            Me.FaxCoverSheetCode = Me.FaxCoverSheetCode.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax Global Header - 16 "


#Region " FaxGlobalHeader - 17 "

    ''' <summary>
    ''' Plain string field. DefaultFaxCoverSheetGlobalHeader below is the behavior slot tied to it,
    ''' but this setter calls nothing extra.
    ''' </summary>
    Public Overridable Property FaxGlobalHeader() As String Implements IMarketingMailBroadcast.FaxGlobalHeader
        Get
            Return Getter("FaxGlobalHeader")
        End Get
        Set(ByVal Value As String)
            Setter("FaxGlobalHeader", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From Field 1 - 18 "


#Region " FaxFromField1 - 19 "

    ''' <summary>
    ''' First of five parallel "from" text fields, each with its own key (FaxFromField1 to
    ''' FaxFromField5). They are not tied to the FaxFromAPIPropertyName code fields of the same
    ''' number.
    ''' </summary>
    Public Overridable Property FaxFromField1() As String Implements IMarketingMailBroadcast.FaxFromField1
        Get
            Return Getter("FaxFromField1")
        End Get
        Set(ByVal Value As String)
            Setter("FaxFromField1", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From Field 2 - 20 "


#Region " FaxFromField2 - 21 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxFromField2".
    ''' </summary>
    Public Overridable Property FaxFromField2() As String Implements IMarketingMailBroadcast.FaxFromField2
        Get
            Return Getter("FaxFromField2")
        End Get
        Set(ByVal Value As String)
            Setter("FaxFromField2", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From Field 3 - 22 "


#Region " FaxFromField3 - 23 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxFromField3".
    ''' </summary>
    Public Overridable Property FaxFromField3() As String Implements IMarketingMailBroadcast.FaxFromField3
        Get
            Return Getter("FaxFromField3")
        End Get
        Set(ByVal Value As String)
            Setter("FaxFromField3", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From Field 4 - 24 "


#Region " FaxFromField4 - 25 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxFromField4".
    ''' </summary>
    Public Overridable Property FaxFromField4() As String Implements IMarketingMailBroadcast.FaxFromField4
        Get
            Return Getter("FaxFromField4")
        End Get
        Set(ByVal Value As String)
            Setter("FaxFromField4", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From Field 5 - 26 "


#Region " FaxFromField5 - 27 "

    ''' <summary>
    ''' Last of the five "from" text fields; a sixth would need a new property, a new interface
    ''' member and a new entry in PropertyDescriptors.
    ''' </summary>
    Public Overridable Property FaxFromField5() As String Implements IMarketingMailBroadcast.FaxFromField5
        Get
            Return Getter("FaxFromField5")
        End Get
        Set(ByVal Value As String)
            Setter("FaxFromField5", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax To Field 1 - 28 "


#Region " FaxToField1 - 29 "

    ''' <summary>
    ''' First of five parallel "to" text fields (FaxToField1 to FaxToField5), each stored under its
    ''' own key.
    ''' </summary>
    Public Overridable Property FaxToField1() As String Implements IMarketingMailBroadcast.FaxToField1
        Get
            Return Getter("FaxToField1")
        End Get
        Set(ByVal Value As String)
            Setter("FaxToField1", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax To Field 2 - 30 "


#Region " FaxToField2 - 31 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxToField2".
    ''' </summary>
    Public Overridable Property FaxToField2() As String Implements IMarketingMailBroadcast.FaxToField2
        Get
            Return Getter("FaxToField2")
        End Get
        Set(ByVal Value As String)
            Setter("FaxToField2", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax To Field 3 - 32 "


#Region " FaxToField3 - 33 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxToField3".
    ''' </summary>
    Public Overridable Property FaxToField3() As String Implements IMarketingMailBroadcast.FaxToField3
        Get
            Return Getter("FaxToField3")
        End Get
        Set(ByVal Value As String)
            Setter("FaxToField3", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax To Field 4 - 34 "


#Region " FaxToField4 - 35 "

    ''' <summary>
    ''' Same pattern with its own key, "FaxToField4".
    ''' </summary>
    Public Overridable Property FaxToField4() As String Implements IMarketingMailBroadcast.FaxToField4
        Get
            Return Getter("FaxToField4")
        End Get
        Set(ByVal Value As String)
            Setter("FaxToField4", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax To Field 5 - 36 "


#Region " FaxToField5 - 37 "

    ''' <summary>
    ''' Last of the five "to" text fields; it sits at index 18 in the PropertyDescriptors order.
    ''' </summary>
    Public Overridable Property FaxToField5() As String Implements IMarketingMailBroadcast.FaxToField5
        Get
            Return Getter("FaxToField5")
        End Get
        Set(ByVal Value As String)
            Setter("FaxToField5", Value)
        End Set
    End Property

#End Region

#End Region

#Region " VM Start Date - 38 "


#Region " VoicemailStartdate - 39 "

    ''' <summary>
    ''' DateTime field separate from BroadcastStartdate; the two dates are not compared or kept in
    ''' order by this class.
    ''' </summary>
    Public Overridable Property VoicemailStartdate() As DateTime Implements IMarketingMailBroadcast.VoicemailStartdate
        Get
            Return Getter("VoicemailStartdate")
        End Get
        Set(ByVal Value As DateTime)
            Setter("VoicemailStartdate", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Recipients Time Zone Flag - 40 "


#Region " RecipientstimezoneFlag - 41 "

    ''' <summary>
    ''' Boolean flag stored under "RecipientstimezoneFlag"; the setter passes the Boolean itself,
    ''' not text.
    ''' </summary>
    Public Overridable Property RecipientstimezoneFlag() As Boolean Implements IMarketingMailBroadcast.RecipientstimezoneFlag
        Get
            Return Getter("RecipientstimezoneFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("RecipientstimezoneFlag", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Wave Live File - 42 "


#Region " WaveLiveFile - 43 "

    ''' <summary>
    ''' File reference kept as a plain string with no path or existence check.
    ''' </summary>
    Public Overridable Property WaveLiveFile() As String Implements IMarketingMailBroadcast.WaveLiveFile
        Get
            Return Getter("WaveLiveFile")
        End Get
        Set(ByVal Value As String)
            Setter("WaveLiveFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " TTS Live File - 44 "


#Region " TtstLiveFile - 45 "

    ''' <summary>
    ''' The name TtstLiveFile is used unchanged as the field key, so the stored field must carry
    ''' exactly this spelling.
    ''' </summary>
    Public Overridable Property TtstLiveFile() As String Implements IMarketingMailBroadcast.TtstLiveFile
        Get
            Return Getter("TtstLiveFile")
        End Get
        Set(ByVal Value As String)
            Setter("TtstLiveFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " TTS Voicemail File - 46 "


#Region " TtstVoicemailFile - 47 "

    ''' <summary>
    ''' Same spelling rule as TtstLiveFile: the key "TtstVoicemailFile" must match the stored field
    ''' name exactly.
    ''' </summary>
    Public Overridable Property TtstVoicemailFile() As String Implements IMarketingMailBroadcast.TtstVoicemailFile
        Get
            Return Getter("TtstVoicemailFile")
        End Get
        Set(ByVal Value As String)
            Setter("TtstVoicemailFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Attach Wave File - 48 "


#Region " AttachWaveFile - 49 "

    ''' <summary>
    ''' String field for an attached file, read and written without any check.
    ''' </summary>
    Public Overridable Property AttachWaveFile() As String Implements IMarketingMailBroadcast.AttachWaveFile
        Get
            Return Getter("AttachWaveFile")
        End Get
        Set(ByVal Value As String)
            Setter("AttachWaveFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " TimsAddedByPropertyDef - 96 "


#Region " AddedBy - 97 "

    ''' <summary>
    ''' The audit properties from here on have only a getter, so code holding this class or the
    ''' interface cannot assign them. Their values come from whatever filled the underlying fields.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMarketingMailBroadcast.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

#End Region

#End Region

#Region " TimsAddedOnPropertyDef - 98 "


#Region " AddedOn - 99 "

    ''' <summary>
    ''' Read-only DateTime from the "AddedOn" field; there is no setter, so this class never changes
    ''' it.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IMarketingMailBroadcast.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

#End Region

#End Region

#Region " TimsChangedByPropertyDef - 100 "


#Region " ChangedBy - 101 "

    ''' <summary>
    ''' Read-only counterpart to AddedBy for the last change, stored under "ChangedBy".
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IMarketingMailBroadcast.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

#End Region

#End Region

#Region " TimsChangedOnPropertyDef - 102 "


#Region " ChangedOn - 103 "

    ''' <summary>
    ''' Read-only DateTime from the "ChangedOn" field, the change-time partner of ChangedBy.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IMarketingMailBroadcast.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

#End Region

#End Region

#Region " TimsConcurrencyIdPropertyDef - 104 "


#Region " ConcurrencyId - 105 "

    ''' <summary>
    ''' Read-only Long stored under "ConcurrencyId"; since no setter exists, only code that writes
    ''' the underlying field directly can change it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMarketingMailBroadcast.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

#End Region

#End Region

#Region " Wave Voicemail File - 163 "


#Region " WaveVoicemailFile - 164 "

    ''' <summary>
    ''' Voicemail counterpart to WaveLiveFile, stored under its own key and not linked to it here.
    ''' </summary>
    Public Overridable Property WaveVoicemailFile() As String Implements IMarketingMailBroadcast.WaveVoicemailFile
        Get
            Return Getter("WaveVoicemailFile")
        End Get
        Set(ByVal Value As String)
            Setter("WaveVoicemailFile", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Application Broadcast Communication Id - 205 "


#Region " ApplicationBroadcastCommunicationId - 217 "

    ''' <summary>
    ''' Long-typed field; the setter passes the number itself to Setter.
    ''' </summary>
    Public Overridable Property ApplicationBroadcastCommunicationId() As Long Implements IMarketingMailBroadcast.ApplicationBroadcastCommunicationId
        Get
            Return Getter("ApplicationBroadcastCommunicationId")
        End Get
        Set(ByVal Value As Long)
            Setter("ApplicationBroadcastCommunicationId", Value)
        End Set
    End Property

#End Region

#End Region

#Region " Fax From API Property Name 1 - 220 "


#Region " FaxFromAPIPropertyName1 - 222 "

    ''' <summary>
    ''' Code-valued field with the same ICode and String companion pairing as FaxCoverSheetCode; it
    ''' is separate from the FaxFromField1 text.
    ''' </summary>
    Public Overridable Property FaxFromAPIPropertyName1() As ICode Implements IMarketingMailBroadcast.FaxFromAPIPropertyName1
        Get
            Return Getter("FaxFromAPIPropertyName1")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxFromAPIPropertyName1", Value)
        End Set
    End Property

    ''' <summary>
    ''' Text view of FaxFromAPIPropertyName1. Setting it needs a non-Nothing current code, because
    ''' the lookup runs through that code's List before the result is stored back through the ICode
    ''' setter.
    ''' </summary>
    Public Property FaxFromAPIPropertyName1String() As String Implements IMarketingMailBroadcast.FaxFromAPIPropertyName1String
        Get
            Return Getter("FaxFromAPIPropertyName1", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxFromAPIPropertyName1 = Me.FaxFromAPIPropertyName1.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax From API Property Name 2 - 223 "


#Region " FaxFromAPIPropertyName2 - 225 "

    Public Overridable Property FaxFromAPIPropertyName2() As ICode Implements IMarketingMailBroadcast.FaxFromAPIPropertyName2
        Get
            Return Getter("FaxFromAPIPropertyName2")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxFromAPIPropertyName2", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for slot 2: a read uses Getter's two-argument form, and a write goes
    ''' through the current code's List and ToCodeObject.
    ''' </summary>
    Public Property FaxFromAPIPropertyName2String() As String Implements IMarketingMailBroadcast.FaxFromAPIPropertyName2String
        Get
            Return Getter("FaxFromAPIPropertyName2", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxFromAPIPropertyName2 = Me.FaxFromAPIPropertyName2.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax From API Property Name 3 - 226 "


#Region " FaxFromAPIPropertyName3 - 228 "

    Public Overridable Property FaxFromAPIPropertyName3() As ICode Implements IMarketingMailBroadcast.FaxFromAPIPropertyName3
        Get
            Return Getter("FaxFromAPIPropertyName3")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxFromAPIPropertyName3", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for slot 3, working the same way against the "FaxFromAPIPropertyName3"
    ''' field.
    ''' </summary>
    Public Property FaxFromAPIPropertyName3String() As String Implements IMarketingMailBroadcast.FaxFromAPIPropertyName3String
        Get
            Return Getter("FaxFromAPIPropertyName3", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxFromAPIPropertyName3 = Me.FaxFromAPIPropertyName3.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax From API Property Name 4 - 229 "


#Region " FaxFromAPIPropertyName4 - 231 "

    Public Overridable Property FaxFromAPIPropertyName4() As ICode Implements IMarketingMailBroadcast.FaxFromAPIPropertyName4
        Get
            Return Getter("FaxFromAPIPropertyName4")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxFromAPIPropertyName4", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for slot 4, working the same way against the "FaxFromAPIPropertyName4"
    ''' field.
    ''' </summary>
    Public Property FaxFromAPIPropertyName4String() As String Implements IMarketingMailBroadcast.FaxFromAPIPropertyName4String
        Get
            Return Getter("FaxFromAPIPropertyName4", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxFromAPIPropertyName4 = Me.FaxFromAPIPropertyName4.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax From API Property Name 5 - 310 "


#Region " FaxFromAPIPropertyName5 - 312 "

    ''' <summary>
    ''' Fifth "from" code field, stored under "FaxFromAPIPropertyName5".
    ''' </summary>
    Public Overridable Property FaxFromAPIPropertyName5() As ICode Implements IMarketingMailBroadcast.FaxFromAPIPropertyName5
        Get
            Return Getter("FaxFromAPIPropertyName5")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxFromAPIPropertyName5", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for slot 5; its lookup depends on the current FaxFromAPIPropertyName5 being
    ''' set.
    ''' </summary>
    Public Property FaxFromAPIPropertyName5String() As String Implements IMarketingMailBroadcast.FaxFromAPIPropertyName5String
        Get
            Return Getter("FaxFromAPIPropertyName5", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxFromAPIPropertyName5 = Me.FaxFromAPIPropertyName5.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax To API Property Name 5 - 311 "


#Region " FaxToAPIPropertyName5 - 313 "

    ''' <summary>
    ''' The "to" code fields are declared from 5 down to 1, and PropertyDescriptors lists them in
    ''' this same descending order at indexes 37 to 41.
    ''' </summary>
    Public Overridable Property FaxToAPIPropertyName5() As ICode Implements IMarketingMailBroadcast.FaxToAPIPropertyName5
        Get
            Return Getter("FaxToAPIPropertyName5")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxToAPIPropertyName5", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for "to" slot 5, using the same List and ToCodeObject round trip as the
    ''' others.
    ''' </summary>
    Public Property FaxToAPIPropertyName5String() As String Implements IMarketingMailBroadcast.FaxToAPIPropertyName5String
        Get
            Return Getter("FaxToAPIPropertyName5", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxToAPIPropertyName5 = Me.FaxToAPIPropertyName5.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax To API Property Name 4 - 347 "


#Region " FaxToAPIPropertyName4 - 349 "

    Public Overridable Property FaxToAPIPropertyName4() As ICode Implements IMarketingMailBroadcast.FaxToAPIPropertyName4
        Get
            Return Getter("FaxToAPIPropertyName4")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxToAPIPropertyName4", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for "to" slot 4; it reads and writes the "FaxToAPIPropertyName4" field.
    ''' </summary>
    Public Property FaxToAPIPropertyName4String() As String Implements IMarketingMailBroadcast.FaxToAPIPropertyName4String
        Get
            Return Getter("FaxToAPIPropertyName4", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxToAPIPropertyName4 = Me.FaxToAPIPropertyName4.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax To API Property Name 3 - 350 "


#Region " FaxToAPIPropertyName3 - 352 "

    Public Overridable Property FaxToAPIPropertyName3() As ICode Implements IMarketingMailBroadcast.FaxToAPIPropertyName3
        Get
            Return Getter("FaxToAPIPropertyName3")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxToAPIPropertyName3", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for "to" slot 3; it reads and writes the "FaxToAPIPropertyName3" field.
    ''' </summary>
    Public Property FaxToAPIPropertyName3String() As String Implements IMarketingMailBroadcast.FaxToAPIPropertyName3String
        Get
            Return Getter("FaxToAPIPropertyName3", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxToAPIPropertyName3 = Me.FaxToAPIPropertyName3.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax To API Property Name 2 - 353 "


#Region " FaxToAPIPropertyName2 - 355 "

    Public Overridable Property FaxToAPIPropertyName2() As ICode Implements IMarketingMailBroadcast.FaxToAPIPropertyName2
        Get
            Return Getter("FaxToAPIPropertyName2")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxToAPIPropertyName2", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for "to" slot 2; it reads and writes the "FaxToAPIPropertyName2" field.
    ''' </summary>
    Public Property FaxToAPIPropertyName2String() As String Implements IMarketingMailBroadcast.FaxToAPIPropertyName2String
        Get
            Return Getter("FaxToAPIPropertyName2", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxToAPIPropertyName2 = Me.FaxToAPIPropertyName2.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region " Fax To API Property Name 1 - 356 "


#Region " FaxToAPIPropertyName1 - 358 "

    Public Overridable Property FaxToAPIPropertyName1() As ICode Implements IMarketingMailBroadcast.FaxToAPIPropertyName1
        Get
            Return Getter("FaxToAPIPropertyName1")
        End Get
        Set(ByVal Value As ICode)
            Setter("FaxToAPIPropertyName1", Value)
        End Set
    End Property

    ''' <summary>
    ''' String companion for "to" slot 1, the last code pairing in the class.
    ''' </summary>
    Public Property FaxToAPIPropertyName1String() As String Implements IMarketingMailBroadcast.FaxToAPIPropertyName1String
        Get
            Return Getter("FaxToAPIPropertyName1", True)
        End Get
        Set(ByVal Value As String)
            Me.FaxToAPIPropertyName1 = Me.FaxToAPIPropertyName1.List(Value).ToCodeObject
        End Set
    End Property
#End Region

#End Region

#Region "Behaviors"
	''' <summary>
	''' Overridable placeholder: on an instance of this exact class, every call throws. The method
	''' only does something when a derived class overrides it.
	''' </summary>
	Public Overridable Sub DefaultFaxCoverSheetGlobalHeader() Implements IMarketingMailBroadcast.DefaultFaxCoverSheetGlobalHeader
		Throw New System.NotImplementedException(" DefaultFaxCoverSheetGlobalHeader is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

#End Region

    ''' <summary>
    ''' Shadows hides any shared PropertyDescriptors on the base. Callers therefore get this list
    ''' only when they call it through MarketingMailBroadcast.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' In VB the 41 is the upper bound, so the array holds 42 names (indexes 0 to 41). Adding a
        ' property means raising this bound as well as adding its name.
        Dim propertyNames(41) As String
        Dim attributes(0) As Attribute
        Dim baseResult As System.ComponentModel.PropertyDescriptorCollection
        ' The indexes fix the order of the returned descriptors: OrganizationId comes first and
        ' FaxToAPIPropertyName1 comes last.
        propertyNames(0) = "OrganizationId"
        propertyNames(1) = "OrganizationUnitId"
        propertyNames(2) = "KeyCode"
        propertyNames(3) = "BroadcastBillingCode"
        propertyNames(4) = "BroadcastStartdate"
        propertyNames(5) = "AltFaxFile"
        propertyNames(6) = "FaxCoverSheet"
        propertyNames(7) = "FaxCoverSheetCode"
        propertyNames(8) = "FaxGlobalHeader"
        propertyNames(9) = "FaxFromField1"
        propertyNames(10) = "FaxFromField2"
        propertyNames(11) = "FaxFromField3"
        propertyNames(12) = "FaxFromField4"
        propertyNames(13) = "FaxFromField5"
        propertyNames(14) = "FaxToField1"
        propertyNames(15) = "FaxToField2"
        propertyNames(16) = "FaxToField3"
        propertyNames(17) = "FaxToField4"
        propertyNames(18) = "FaxToField5"
        propertyNames(19) = "VoicemailStartdate"
        propertyNames(20) = "RecipientstimezoneFlag"
        propertyNames(21) = "WaveLiveFile"
        propertyNames(22) = "TtstLiveFile"
        propertyNames(23) = "TtstVoicemailFile"
        propertyNames(24) = "AttachWaveFile"
        ' The read-only audit fields sit in the middle of the order (25 to 29), after the writable
        ' broadcast fields.
        propertyNames(25) = "AddedBy"
        propertyNames(26) = "AddedOn"
        propertyNames(27) = "ChangedBy"
        propertyNames(28) = "ChangedOn"
        propertyNames(29) = "ConcurrencyId"
        propertyNames(30) = "WaveVoicemailFile"
        propertyNames(31) = "ApplicationBroadcastCommunicationId"
        ' Only the ICode properties are named here, not their String companions. Any companion
        ' that the filter returns is placed after all 42 listed names.
        propertyNames(32) = "FaxFromAPIPropertyName1"
        propertyNames(33) = "FaxFromAPIPropertyName2"
        propertyNames(34) = "FaxFromAPIPropertyName3"
        propertyNames(35) = "FaxFromAPIPropertyName4"
        propertyNames(36) = "FaxFromAPIPropertyName5"
        ' The "to" API names run from 5 down to 1 here, matching the order in which they are
        ' declared above.
        propertyNames(37) = "FaxToAPIPropertyName5"
        propertyNames(38) = "FaxToAPIPropertyName4"
        propertyNames(39) = "FaxToAPIPropertyName3"
        propertyNames(40) = "FaxToAPIPropertyName2"
        propertyNames(41) = "FaxToAPIPropertyName1"
        ' Filter for GetProperties: only properties marked Bindable(True) are returned.
        attributes(0) = New BindableAttribute(True)
        ' The descriptors come from the type that App gives for IMarketingMailBroadcast, not from
        ' GetType(MarketingMailBroadcast). A name in propertyNames that the filter drops simply
        ' does not appear in the result.
        baseResult = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMarketingMailBroadcast)), attributes)
        ' Sort places the descriptors named in propertyNames first, in array order, and puts any
        ' others after them in the collection's default order.
        Return baseResult.Sort(propertyNames)
    End Function


End Class
End Namespace
