' Represents one marketing mail record as a business object whose data sits in the inherited
' BusinessObject store. Most properties pass a fixed field name to the inherited Getter or Setter
' and cast the result, so the string key, not the property name, decides which value is touched.
' Code fields come in pairs: an ICode property, plus a String companion that reads the same key
' through Getter's True overload and writes by looking the text up in the code's List. A few flags
' and the campaign text live in plain fields instead. PropertyDescriptors supplies the bindable
' properties in a fixed order, and both public methods throw unless a derived class overrides
' them.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports CALNENIX.Shared

Imports CALNENIX.API

Namespace MarketingInfo 

    
    ''' <summary>
    ''' Marked Serializable and given a display description. It implements IMarketingMailMaster on
    ''' top of BusinessObject, so each interface member below is bound explicitly with an Implements
    ''' clause. Renaming a property therefore needs no change to the interface binding, but the
    ''' Getter or Setter key string must stay in step with the stored field name.
    ''' </summary>
    <System.Serializable(),  _
     System.ComponentModel.Description("Marketing Mail Master")>  _
    Public Class MarketingMailMaster
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster
    
        #Region " Member Variables "
                
    
        ''' <summary>
        ''' Holds CreateAppealActivity outside the name-keyed store, so Setter never sees it and the
        ''' PropertyDescriptors name list leaves it out. Being Friend, it can also be assigned
        ''' directly by other code in the same assembly without going through the property.
        ''' </summary>
        Friend _CreateAppealActivity As Boolean
        ''' <summary>
        ''' This flag and the three after it back the Email, Fax, Merge and Label priority
        ''' properties. They start as False and stay in memory only. The Getter/Setter store and the
        ''' PropertyDescriptors list do not include them.
        ''' </summary>
        Friend _EmailPriorityFlag As Boolean
        Friend _FaxPriorityFlag As Boolean
        Friend _MergePriorityFlag As Boolean
        Friend _LabelPriorityFlag As Boolean
        ''' <summary>
        ''' Starts as String.Empty, so the read-only MarketingCampaign property returns an empty
        ''' string rather than Nothing unless code in the assembly assigns this Friend field.
        ''' </summary>
        Friend _MarketingCampaign As String = String.Empty
        #End Region
        
        #Region " Constructors "
    
        ''' <summary>
        ''' Builds an unattached instance; all setup is left to BusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        ''' <summary>
        ''' Passes the owning collection to BusinessObject so the record is created as a member of
        ''' that container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        
        ''' <summary>
        ''' Passes both the owning collection and a DataRow to BusinessObject, which lets a record
        ''' be built from an existing row of data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
    
        ''' <summary>
        ''' Passes a schema to BusinessObject, for callers that build the record from schema
        ''' information rather than from a container.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
    
        'Serialization Constructor
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' Needed for custom serialization, which calls a constructor with this signature. It
            ' forwards the SerializationInfo and StreamingContext unchanged, so restoring state is
            ' left wholly to BusinessObject.
            MyBase.New(info, context)
        End Sub
    
        #End Region
          
        #Region " ContainerType "
        
        ''' <summary>
        ''' Overrides the inherited member so this record reports MarketingMailMasters as its
        ''' collection type, the plural type that holds records of this kind.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(MarketingMailMasters) 
            End Get
        End Property
        
        #End Region
                
        #Region " Public Properties "
            
        ''' <summary>
        ''' Shows the pattern used by most properties below: the getter reads the "OrganizationId"
        ''' key through Getter, and the setter hands the value to Setter under the same key. With
        ''' Option Strict On, CType makes the Object-to-String conversion explicit. A missing value
        ''' comes back as Nothing, not as an empty string.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.OrganizationId
            Get
                Return CType(Getter("OrganizationId"),String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"),String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        
        Public Overridable Property KeyCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.KeyCode
            Get
                Return CType(Getter("KeyCode"),String)
            End Get
            Set(ByVal Value As String)
                Setter("KeyCode", Value)
            End Set
        End Property
        
        Public Overridable Property Description() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Description
            Get
                Return CType(Getter("Description"),String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' CType from Object to Date turns a Nothing result into Date.MinValue. An unset
        ''' ProcessDate therefore reads as that minimum value rather than raising an error, and
        ''' callers testing for "no date" must compare against it.
        ''' </summary>
        Public Overridable Property ProcessDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ProcessDate
            Get
                Return CType(Getter("ProcessDate"),Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ProcessDate", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same Date conversion as ProcessDate, so an unset MailDate also reads as
        ''' Date.MinValue.
        ''' </summary>
        Public Overridable Property MailDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MailDate
            Get
                Return CType(Getter("MailDate"),Date)
            End Get
            Set(ByVal Value As Date)
                Setter("MailDate", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' CType(Nothing, Integer) yields 0, so an unset order reads as 0. Together with the Fax,
        ''' Merge, Label and Phone control orders, this makes five Integer ordering fields, all read
        ''' and written by name in the same way.
        ''' </summary>
        Public Overridable Property EmailControlOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailControlOrder
            Get
                Return CType(Getter("EmailControlOrder"),Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("EmailControlOrder", Value)
            End Set
        End Property
        
        Public Overridable Property FaxControlOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FaxControlOrder
            Get
                Return CType(Getter("FaxControlOrder"),Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("FaxControlOrder", Value)
            End Set
        End Property
        
        Public Overridable Property MergeControlOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MergeControlOrder
            Get
                Return CType(Getter("MergeControlOrder"),Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("MergeControlOrder", Value)
            End Set
        End Property
        
        Public Overridable Property LabelControlOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LabelControlOrder
            Get
                Return CType(Getter("LabelControlOrder"),Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("LabelControlOrder", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' For a Boolean property, a Nothing from Getter converts to False. An unset TelemarketFlag
        ''' therefore cannot be told apart from an explicit False.
        ''' </summary>
        Public Overridable Property TelemarketFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.TelemarketFlag
            Get
                Return CType(Getter("TelemarketFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("TelemarketFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' The processed counters here and below are Long, so they hold counts beyond
        ''' Integer.MaxValue (2,147,483,647). A Nothing from Getter reads as 0.
        ''' </summary>
        Public Overridable Property RecordsProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.RecordsProcessed
            Get
                Return CType(Getter("RecordsProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("RecordsProcessed", Value)
            End Set
        End Property
        
        Public Overridable Property EmailProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailProcessed
            Get
                Return CType(Getter("EmailProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("EmailProcessed", Value)
            End Set
        End Property
        
        Public Overridable Property FaxProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FaxProcessed
            Get
                Return CType(Getter("FaxProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FaxProcessed", Value)
            End Set
        End Property
        
        Public Overridable Property PhoneProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.PhoneProcessed
            Get
                Return CType(Getter("PhoneProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("PhoneProcessed", Value)
            End Set
        End Property
        
        Public Overridable Property MergeProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MergeProcessed
            Get
                Return CType(Getter("MergeProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("MergeProcessed", Value)
            End Set
        End Property
        
        Public Overridable Property LabelProcessed() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LabelProcessed
            Get
                Return CType(Getter("LabelProcessed"),Long)
            End Get
            Set(ByVal Value As Long)
                Setter("LabelProcessed", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other flags stored by name, an unset value reads as False through the Boolean
        ''' conversion.
        ''' </summary>
        Public Overridable Property ExcludeDuplicateMarketFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ExcludeDuplicateMarketFlag
            Get
                Return CType(Getter("ExcludeDuplicateMarketFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ExcludeDuplicateMarketFlag", Value)
            End Set
        End Property
        
        Public Overridable Property FollowListRulesFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FollowListRulesFlag
            Get
                Return CType(Getter("FollowListRulesFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("FollowListRulesFlag", Value)
            End Set
        End Property
        
        Public Overridable Property MergeFilePath() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MergeFilePath
            Get
                Return CType(Getter("MergeFilePath"),String)
            End Get
            Set(ByVal Value As String)
                Setter("MergeFilePath", Value)
            End Set
        End Property
        
        Public Overridable Property SendersEmailAddress() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.SendersEmailAddress
            Get
                Return CType(Getter("SendersEmailAddress"),String)
            End Get
            Set(ByVal Value As String)
                Setter("SendersEmailAddress", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the code as an ICode object. Setting it here stores the object itself under the
        ''' "AppealActivityCode" key; the String companion below also ends up calling this setter.
        ''' </summary>
        Public Overridable Property AppealActivityCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AppealActivityCode
            Get
                Return CType(Getter("AppealActivityCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("AppealActivityCode", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Reads the same "AppealActivityCode" key, but through the Getter overload that takes
        ''' True, and casts the result to String. This gives a text form of the code without going
        ''' through the ICode object held by the property above.
        ''' </summary>
        Public Property AppealActivityCodeString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AppealActivityCodeString
            Get
                Return CType(Getter("AppealActivityCode", True),String)
            End Get
            Set(ByVal Value As String)
                ' Calls List on the ICode that the AppealActivityCode getter returns, so that
                ' getter must return an object here. The text is looked up in that list and turned
                ' into a code object with ToCodeObject. Assigning through the AppealActivityCode
                ' property rather than Setter keeps every write on one path.
                AppealActivityCode = AppealActivityCode.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' LabelFormatCode and its String companion follow the same ICode pattern as
        ''' AppealActivityCode.
        ''' </summary>
        Public Overridable Property LabelFormatCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LabelFormatCode
            Get
                Return CType(Getter("LabelFormatCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("LabelFormatCode", Value)
            End Set
        End Property
        
        Public Property LabelFormatCodeString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LabelFormatCodeString
            Get
                Return CType(Getter("LabelFormatCode", True),String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the list of the LabelFormatCode object the getter currently
                ' returns, then stores the converted code through the LabelFormatCode property.
                LabelFormatCode = LabelFormatCode.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' Has no setter, so callers cannot change it; its value comes only from whatever the
        ''' inherited store already holds under "AddedBy". The same holds for AddedOn, ChangedBy,
        ''' ChangedOn and ConcurrencyId.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AddedBy
            Get
                Return CType(Getter("AddedBy"),String)
            End Get
        End Property
        
        ''' <summary>
        ''' An unset AddedOn reads as Date.MinValue through the Date conversion.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AddedOn
            Get
                Return CType(Getter("AddedOn"),Date)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ChangedBy
            Get
                Return CType(Getter("ChangedBy"),String)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ChangedOn
            Get
                Return CType(Getter("ChangedOn"),Date)
            End Get
        End Property
        
        ''' <summary>
        ''' Read-only Long taken from the store under "ConcurrencyId"; an unset value reads as 0.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"),Long)
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the related detail collection stored under "Details", cast to
        ''' IMarketingMailDetails. If the stored object does not implement that interface, CType
        ''' throws InvalidCastException; a Nothing passes through as Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMailDetails Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Details
            Get
                Return CType(Getter("Details"),CALNENIX.API.MarketingInfo.IMarketingMailDetails)
            End Get
        End Property
        
        ''' <summary>
        ''' Declared after the audit properties, and listed in the same position in
        ''' PropertyDescriptors, right after ConcurrencyId. Otherwise it behaves like the other
        ''' control orders, reading 0 when unset.
        ''' </summary>
        Public Overridable Property PhoneControlOrder() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.PhoneControlOrder
            Get
                Return CType(Getter("PhoneControlOrder"),Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("PhoneControlOrder", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Read-only collection reached by the "Broadcasts" key; the interface cast behaves as
        ''' described for Details.
        ''' </summary>
        Public Overridable ReadOnly Property Broadcasts() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Broadcasts
            Get
                Return CType(Getter("Broadcasts"),CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts)
            End Get
        End Property
        
        ''' <summary>
        ''' Fax comment collection under the "FaxComments" key, exposed read-only through the same
        ''' cast pattern.
        ''' </summary>
        Public Overridable ReadOnly Property FaxComments() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComments Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FaxComments
            Get
                Return CType(Getter("FaxComments"),CALNENIX.API.MarketingInfo.IMarketingMailFaxComments)
            End Get
        End Property
        
        Public Overridable Property LyrisTemplate() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LyrisTemplate
            Get
                Return CType(Getter("LyrisTemplate"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("LyrisTemplate", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Reads the "LyrisTemplate" key through the True overload. The setter looks the text up in
        ''' the current LyrisTemplate object's list and assigns the result back through the
        ''' LyrisTemplate property.
        ''' </summary>
        Public Property LyrisTemplateString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LyrisTemplateString
            Get
                Return CType(Getter("LyrisTemplate", True),String)
            End Get
            Set(ByVal Value As String)
                LyrisTemplate = LyrisTemplate.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' Typed as IMarketingMailMasters, so it yields a collection of records of this same kind.
        ''' ListHistoryInfo below is typed the same way but read from its own key.
        ''' </summary>
        Public Overridable ReadOnly Property MarketHistoryInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMasters Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MarketHistoryInfo
            Get
                Return CType(Getter("MarketHistoryInfo"),CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            End Get
        End Property
        
        Public Overridable ReadOnly Property ListHistoryInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMasters Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ListHistoryInfo
            Get
                Return CType(Getter("ListHistoryInfo"),CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            End Get
        End Property
        
        Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Subsystem
            Get
                Return CType(Getter("Subsystem"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Subsystem", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' The String form of Subsystem reads and writes the same "Subsystem" key that the ICode
        ''' property uses.
        ''' </summary>
        Public Property SubsystemString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.SubsystemString
            Get
                Return CType(Getter("Subsystem", True),String)
            End Get
            Set(ByVal Value As String)
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' Stored by name under "CreateActivityFlag", unlike CreateAppealActivity below. Only this
        ''' one is part of the name-keyed store and the PropertyDescriptors list.
        ''' </summary>
        Public Overridable Property CreateActivityFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CreateActivityFlag
            Get
                Return CType(Getter("CreateActivityFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CreateActivityFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes the _CreateAppealActivity field directly, so the value never passes
        ''' through Setter. It starts as False for every new or rebuilt instance unless assigned
        ''' again.
        ''' </summary>
        Public Overridable Property CreateAppealActivity() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CreateAppealActivity
            Get
                Return Me._CreateAppealActivity
            End Get
            Set(ByVal Value As Boolean)
                Me._CreateAppealActivity = Value
            End Set
        End Property
        
        Public Overridable Property SendMode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.SendMode
            Get
                Return CType(Getter("SendMode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("SendMode", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Same String pattern as the other code pairs, keyed on "SendMode".
        ''' </summary>
        Public Property SendModeString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.SendModeString
            Get
                Return CType(Getter("SendMode", True),String)
            End Get
            Set(ByVal Value As String)
                SendMode = SendMode.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property Department() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Department
            Get
                Return CType(Getter("Department"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Department", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Reads the "Department" key as text; writing looks the text up in the current Department
        ''' code's list and converts it with ToCodeObject.
        ''' </summary>
        Public Property DepartmentString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.DepartmentString
            Get
                Return CType(Getter("Department", True),String)
            End Get
            Set(ByVal Value As String)
                Department = Department.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' ListCode holds the plain key text; the related list record is exposed separately,
        ''' read-only, through ListInfo.
        ''' </summary>
        Public Overridable Property ListCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ListCode
            Get
                Return CType(Getter("ListCode"),String)
            End Get
            Set(ByVal Value As String)
                Setter("ListCode", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' MarketCode is a plain String, while the matching MarketCodeInfo below returns a
        ''' collection (IMarketingMarketMasters), not a single record.
        ''' </summary>
        Public Overridable Property MarketCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MarketCode
            Get
                Return CType(Getter("MarketCode"),String)
            End Get
            Set(ByVal Value As String)
                Setter("MarketCode", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Read-only related user object held under "SecurityUserInfo". With no setter, it can only
        ''' be replaced through the inherited store.
        ''' </summary>
        Public Overridable ReadOnly Property SecurityUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.SecurityUserInfo
            Get
                Return CType(Getter("SecurityUserInfo"),CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
            End Get
        End Property
        
        ''' <summary>
        ''' Single related list record, typed IMarketingListMaster, read from the "ListInfo" key.
        ''' </summary>
        Public Overridable ReadOnly Property ListInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ListInfo
            Get
                Return CType(Getter("ListInfo"),CALNENIX.API.MarketingInfo.IMarketingListMaster)
            End Get
        End Property
        
        Public Overridable ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMasters Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MarketCodeInfo
            Get
                Return CType(Getter("MarketCodeInfo"),CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
            End Get
        End Property
        
        ''' <summary>
        ''' AssignedTo stores the assignee as text; the related AssignedToInfo returns a user
        ''' collection rather than a single user.
        ''' </summary>
        Public Overridable Property AssignedTo() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AssignedTo
            Get
                Return CType(Getter("AssignedTo"),String)
            End Get
            Set(ByVal Value As String)
                Setter("AssignedTo", Value)
            End Set
        End Property
        
        Public Overridable ReadOnly Property AssignedToInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AssignedToInfo
            Get
                Return CType(Getter("AssignedToInfo"),CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
            End Get
        End Property
        
        ''' <summary>
        ''' Appeal, Fund, Campaign and ListDestination below each pair an ICode property with a
        ''' String companion; all store and read through their own key names.
        ''' </summary>
        Public Overridable Property Appeal() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Appeal
            Get
                Return CType(Getter("Appeal"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Appeal", Value)
            End Set
        End Property
        
        Public Property AppealString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AppealString
            Get
                Return CType(Getter("Appeal", True),String)
            End Get
            Set(ByVal Value As String)
                ' Queries the list of the Appeal object currently returned by the getter, so that
                ' getter must yield an object before text can be assigned.
                Appeal = Appeal.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property Fund() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Fund
            Get
                Return CType(Getter("Fund"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Fund", Value)
            End Set
        End Property
        
        Public Property FundString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FundString
            Get
                Return CType(Getter("Fund", True),String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up through the current Fund code's list and writes the result
                ' through the Fund property.
                Fund = Fund.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property Campaign() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.Campaign
            Get
                Return CType(Getter("Campaign"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Campaign", Value)
            End Set
        End Property
        
        Public Property CampaignString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CampaignString
            Get
                Return CType(Getter("Campaign", True),String)
            End Get
            Set(ByVal Value As String)
                ' Converts the text through the current Campaign code's list, then stores it
                ' through the Campaign property.
                Campaign = Campaign.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property ListDestination() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ListDestination
            Get
                Return CType(Getter("ListDestination"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ListDestination", Value)
            End Set
        End Property
        
        Public Property ListDestinationString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ListDestinationString
            Get
                Return CType(Getter("ListDestination", True),String)
            End Get
            Set(ByVal Value As String)
                ' Converts through the current ListDestination code's list before storing.
                ListDestination = ListDestination.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>
        ''' EmailMessageCode is the stored text key; EmailMessageInfo exposes the related message
        ''' object read-only.
        ''' </summary>
        Public Overridable Property EmailMessageCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailMessageCode
            Get
                Return CType(Getter("EmailMessageCode"),String)
            End Get
            Set(ByVal Value As String)
                Setter("EmailMessageCode", Value)
            End Set
        End Property
        
        Public Overridable ReadOnly Property EmailMessageInfo() As CALNENIX.API.MarketingInfo.IMarketingEmailMessage Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailMessageInfo
            Get
                Return CType(Getter("EmailMessageInfo"),CALNENIX.API.MarketingInfo.IMarketingEmailMessage)
            End Get
        End Property
        
        ''' <summary>
        ''' AttachmentFilePath is stored as text; AttachmentFileInfo exposes a standard-letter
        ''' object under its own key.
        ''' </summary>
        Public Overridable Property AttachmentFilePath() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AttachmentFilePath
            Get
                Return CType(Getter("AttachmentFilePath"),String)
            End Get
            Set(ByVal Value As String)
                Setter("AttachmentFilePath", Value)
            End Set
        End Property
        
        Public Overridable ReadOnly Property AttachmentFileInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.AttachmentFileInfo
            Get
                Return CType(Getter("AttachmentFileInfo"),CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
            End Get
        End Property
        
        Public Overridable Property LyrisSegmentName() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LyrisSegmentName
            Get
                Return CType(Getter("LyrisSegmentName"),String)
            End Get
            Set(ByVal Value As String)
                Setter("LyrisSegmentName", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other name-keyed flags, an unset LyrisSegmentFlag reads as False.
        ''' </summary>
        Public Overridable Property LyrisSegmentFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LyrisSegmentFlag
            Get
                Return CType(Getter("LyrisSegmentFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("LyrisSegmentFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' Stored by name; a missing value converts to False.
        ''' </summary>
        Public Overridable Property ExcludeDoNotCallFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.ExcludeDoNotCallFlag
            Get
                Return CType(Getter("ExcludeDoNotCallFlag"),Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ExcludeDoNotCallFlag", Value)
            End Set
        End Property
        
        Public Overridable Property CallTopicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CallTopicCode
            Get
                Return CType(Getter("CallTopicCode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CallTopicCode", Value)
            End Set
        End Property
        
        Public Property CallTopicCodeString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CallTopicCodeString
            Get
                Return CType(Getter("CallTopicCode", True),String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up through the current CallTopicCode object's list and converts
                ' it with ToCodeObject before assigning.
                CallTopicCode = CallTopicCode.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property CallTopicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CallTopicSubcode
            Get
                Return CType(Getter("CallTopicSubcode"),CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CallTopicSubcode", Value)
            End Set
        End Property
        
        Public Property CallTopicSubcodeString() As string Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.CallTopicSubcodeString
            Get
                Return CType(Getter("CallTopicSubcode", True),String)
            End Get
            Set(ByVal Value As String)
                ' Same text-to-code conversion as CallTopicCodeString, using the CallTopicSubcode
                ' object currently held.
                CallTopicSubcode = CallTopicSubcode.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overridable Property DisplayName() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.DisplayName
            Get
                Return CType(Getter("DisplayName"),String)
            End Get
            Set(ByVal Value As String)
                Setter("DisplayName", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' StandardLetterId is stored as text, while the read-only StandardLetter property returns
        ''' the related letter object from its own key.
        ''' </summary>
        Public Overridable Property StandardLetterId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.StandardLetterId
            Get
                Return CType(Getter("StandardLetterId"),String)
            End Get
            Set(ByVal Value As String)
                Setter("StandardLetterId", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' This and the next three priority flags read and write their Friend fields. They are not
        ''' saved through Setter, so a value set here lives only on this instance.
        ''' </summary>
        Public Overridable Property EmailPriorityFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailPriorityFlag
            Get
                Return Me._EmailPriorityFlag
            End Get
            Set(ByVal Value As Boolean)
                Me._EmailPriorityFlag = Value
            End Set
        End Property
        
        Public Overridable Property FaxPriorityFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.FaxPriorityFlag
            Get
                Return Me._FaxPriorityFlag
            End Get
            Set(ByVal Value As Boolean)
                Me._FaxPriorityFlag = Value
            End Set
        End Property
        
        Public Overridable Property MergePriorityFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MergePriorityFlag
            Get
                Return Me._MergePriorityFlag
            End Get
            Set(ByVal Value As Boolean)
                Me._MergePriorityFlag = Value
            End Set
        End Property
        
        Public Overridable Property LabelPriorityFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.LabelPriorityFlag
            Get
                Return Me._LabelPriorityFlag
            End Get
            Set(ByVal Value As Boolean)
                Me._LabelPriorityFlag = Value
            End Set
        End Property
        
        Public Overridable Property EmailMessageTemplate() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.EmailMessageTemplate
            Get
                Return CType(Getter("EmailMessageTemplate"),String)
            End Get
            Set(ByVal Value As String)
                Setter("EmailMessageTemplate", Value)
            End Set
        End Property
        
        Public Overridable ReadOnly Property StandardLetter() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.StandardLetter
            Get
                Return CType(Getter("StandardLetter"),CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
            End Get
        End Property
        
        ''' <summary>
        ''' Returns _MarketingCampaign, which is String.Empty unless code in the same assembly
        ''' assigns the Friend field. There is no setter, and nothing in this class writes the field
        ''' after it is first set.
        ''' </summary>
        Public Overridable ReadOnly Property MarketingCampaign() As String Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.MarketingCampaign
            Get
                Return Me._MarketingCampaign
            End Get
        End Property
        
        #End Region
    
        #Region " Public Methods "
        
        ''' <summary>
        ''' Throws NotImplementedException on every call, whatever the arguments. Because it is
        ''' Overridable, a call succeeds only through a derived class that overrides it. Unlike the
        ''' method below, it is not bound to an interface member.
        ''' </summary>
        Public Overridable Function LoadList(ByVal IsProdMode As Boolean, ByVal IsRegenerateList As Boolean, ByVal Application As String, ByVal TRSSendMode As String) As String
            Throw New System.NotImplementedException(" LoadList is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        
        ''' <summary>
        ''' Bound to the interface member of the same name, yet it throws NotImplementedException on
        ''' every call. Callers reaching it through IMarketingMailMaster get a result only when the
        ''' runtime object is a derived type that overrides it.
        ''' </summary>
        Public Overridable Function UploadBlastEmailStandardLetterTemplate() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMailMaster.UploadBlastEmailStandardLetterTemplate
            Throw New System.NotImplementedException(" UploadBlastEmailStandardLetterTemplate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        
        ''' <summary>
        ''' Being Shared, it is called on the type rather than on an instance. Overloads matches
        ''' members of the same name in the base chain by signature. The result lists the properties
        ''' found for the interface's resolved type, sorted so that the names below come first in
        ''' their given order.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection
                
            ' In Visual Basic the upper bound 50 gives 51 slots, which must equal the 51 names in
            ' the initializer, or the code does not compile. Adding or removing a name means
            ' changing the bound too. The String companions, the related-object properties and the
            ' field-backed flags are left out of this order.
            Dim props() as String = New String(50) {"OrganizationId","OrganizationUnitId","KeyCode","Description","ProcessDate","MailDate","EmailControlOrder","FaxControlOrder","MergeControlOrder","LabelControlOrder","TelemarketFlag","RecordsProcessed","EmailProcessed","FaxProcessed","PhoneProcessed","MergeProcessed","LabelProcessed","ExcludeDuplicateMarketFlag","FollowListRulesFlag","MergeFilePath","SendersEmailAddress","AppealActivityCode","LabelFormatCode","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","PhoneControlOrder","LyrisTemplate","Subsystem","CreateActivityFlag","SendMode","Department","ListCode","MarketCode","AssignedTo","Appeal","Fund","Campaign","ListDestination","EmailMessageCode","AttachmentFilePath","LyrisSegmentName","LyrisSegmentFlag","ExcludeDoNotCallFlag","CallTopicCode","CallTopicSubcode","DisplayName","StandardLetterId","EmailMessageTemplate"}
            ' A one-element attribute array holding BindableAttribute(True) is passed along as the
            ' attribute filter for the lookup below.
            Dim atts(0) as Attribute
            atts(0) = New System.ComponentModel.BindableAttribute(true)

            ' Descriptors come from the type that App resolves for IMarketingMailMaster, not
            ' necessarily from MarketingMailMaster itself, and are fetched through App.TypeCache
            ' rather than read directly from this class.
            Dim descriptors As System.ComponentModel.PropertyDescriptorCollection = _
                App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMailMaster)), atts)
                    
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection: the
            ' named properties come first in array order, and any others follow in the
            ' collection's default order. For example, OrganizationId sorts first and
            ' EmailMessageTemplate fifty-first, ahead of any unnamed property.
            Return descriptors.Sort(props)

        End Function
        
        #End Region
    
    End Class
    
End Namespace
