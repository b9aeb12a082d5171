' Holds one fund-raising event master record for the CALNENIX API. Its persisted values live in
' BusinessObject and are read and written through Getter and Setter, keyed by the exact property
' name. Friend fields hold extra state outside that storage, such as copy settings, formatted date
' strings, an approval title and auction flags, which only code in the same assembly can assign.
' Every constructor forwards to BusinessObject, and ContainerType ties the object to the
' FundRaisingEventMasters collection. The operation methods such as CopyEvent throw
' NotImplementedException here, and the shared PropertyDescriptors returns bindable properties in
' a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundraisingInfo
Imports CALNENIX.API

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below, which hands all the work to
    ''' BusinessObject. The Description attribute gives designers and property grids a readable name
    ''' for the type.
    ''' </summary>
    <Serializable()> _
	<System.ComponentModel.Description("Fund Raising Event Master")> _
    Public Class FundRaisingEventMaster
        Inherits BusinessObject
        Implements IFundRaisingEventMaster

		''' <summary>
		''' Friend, and its property has no setter, so only code in this assembly can assign it; it
		''' stays Nothing until something does.
		''' </summary>
		Friend _FundRaisingWalkDetail As IFundRaisingEventDetail
		''' <summary>
		''' The string fields start as String.Empty, so their properties return an empty string
		''' rather than Nothing on a new object.
		''' </summary>
		Friend _ApprovalTitle As String = string.Empty
		Friend _CopyEventName As String = string.Empty
		''' <summary>
		''' The Date fields default to Date.MinValue (1/1/0001) and the Boolean fields to False, so
		''' an unset copy date reads as that minimum value.
		''' </summary>
		Friend _CopyEventDate As Date
		''' <summary>
		''' Stays Nothing until CopyFiscalyearList is assigned. CopyFiscalyear is a plain string,
		''' not an ICode, so no lookup in this class ties the two together.
		''' </summary>
		Friend _CopyFiscalyearList As ICodeList
		Friend _CopyFiscalyear As String = string.Empty
		Friend _CopyEventEndDate As Date
		Friend _CopyTBDFlag As Boolean
		''' <summary>
		''' These four display strings are never derived from StartDate or EndDate in this class.
		''' They hold whatever assembly code last wrote into them, or String.Empty.
		''' </summary>
		Friend _FormattedStartDate As String = string.Empty
		Friend _FormattedStartTime As String = string.Empty
		Friend _FormattedEndDate As String = string.Empty
		Friend _FormattedEndTime As String = string.Empty
		Friend _PrimarySearchGroupLabelName As String = string.Empty
		Friend _CopyDemographics As Boolean
		''' <summary>
		''' These back the read-only HasAuctionEvents and HasAuctionItems, and this class never sets
		''' them, so they stay False until assembly code assigns them.
		''' </summary>
		Friend _HasAuctionEvents As Boolean
		Friend _HasAuctionItems As Boolean

        ''' <summary>
        ''' Leaves all setup to BusinessObject's parameterless constructor, with no container, row
        ''' or schema attached here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

		''' <summary>
		''' Attaches the object to a collection without a backing row by passing Nothing as the
		''' DataRow, the same as calling the two-argument form with Nothing.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Both arguments go straight to BusinessObject; this class keeps no reference to either
		''' one.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

       ''' <summary>
       ''' Builds the object from a schema alone, again leaving everything to the base class.
       ''' </summary>
       Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor that reads nothing itself, so none of the Friend fields above
        ''' are restored by this class; only what BusinessObject restores comes back.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Reports FundRaisingEventMasters as the collection type for these objects,
                ' through the BusinessObject override.
                Return GetType(FundRaisingEventMasters)
            End Get
        End Property

        ''' <summary>
        ''' PropertyDescriptors passes Bindable(True) as its attribute filter, so this attribute
        ''' decides whether a property can appear in that result.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property FundRaisingEventMasterId() As long Implements IFundRaisingEventMaster.FundRaisingEventMasterId
            Get
                ' Each stored property passes its own name to Getter and Setter as the storage
                ' key. Renaming a property without changing this string, or the matching entry in
                ' PropertyDescriptors, breaks the link to its value.
                Return Getter(Of long)("FundRaisingEventMasterId")
            End Get
            Set(value As long)
                Setter("FundRaisingEventMasterId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property OrganizationId() As String Implements IFundRaisingEventMaster.OrganizationId
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingEventMaster.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property EventTypeCode() As ICode Implements IFundRaisingEventMaster.EventTypeCode
            Get
                ' Returns the stored code object; EventTypeCodeString below reads the same entry
                ' as text.
                Return Getter(Of ICode)("EventTypeCode")
            End Get
            Set(value As ICode)
                Setter("EventTypeCode", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Property EventTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster.EventTypeCodeString
            Get
                ' Reads the same EventTypeCode entry as the property above, but as a String and
                ' with True as Getter's second argument, so both properties report one stored
                ' value.
                Return Getter(Of String)("EventTypeCode", true)
            End Get
            Set(value As String)
                ' The current EventTypeCode object's List looks up the code for the given string,
                ' ToCodeObject converts the match, and the EventTypeCode setter stores it. That
                ' existing code object must be present before a string is assigned, and an unknown
                ' string is handled however List handles it.
                EventTypeCode = EventTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property FunctionName() As String Implements IFundRaisingEventMaster.FunctionName
            Get
                Return Getter(Of String)("FunctionName")
            End Get
            Set(value As String)
                Setter("FunctionName", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property LongDescription() As String Implements IFundRaisingEventMaster.LongDescription
            Get
                Return Getter(Of String)("LongDescription")
            End Get
            Set(value As String)
                Setter("LongDescription", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ShortDescription() As String Implements IFundRaisingEventMaster.ShortDescription
            Get
                Return Getter(Of String)("ShortDescription")
            End Get
            Set(value As String)
                Setter("ShortDescription", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property LocationMasterCustomerId() As String Implements IFundRaisingEventMaster.LocationMasterCustomerId
            Get
                Return Getter(Of String)("LocationMasterCustomerId")
            End Get
            Set(value As String)
                Setter("LocationMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' A location is identified by a master id string plus an Integer sub id, the same pairing
        ''' the chapter properties use below.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property LocationSubCustomerId() As Integer Implements IFundRaisingEventMaster.LocationSubCustomerId
            Get
                Return Getter(Of Integer)("LocationSubCustomerId")
            End Get
            Set(value As Integer)
                Setter("LocationSubCustomerId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property LocationName() As String Implements IFundRaisingEventMaster.LocationName
            Get
                Return Getter(Of String)("LocationName")
            End Get
            Set(value As String)
                Setter("LocationName", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ChapterMasterCustomerId() As String Implements IFundRaisingEventMaster.ChapterMasterCustomerId
            Get
                Return Getter(Of String)("ChapterMasterCustomerId")
            End Get
            Set(value As String)
                Setter("ChapterMasterCustomerId", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ChapterSubCustomerId() As Integer Implements IFundRaisingEventMaster.ChapterSubCustomerId
            Get
                Return Getter(Of Integer)("ChapterSubCustomerId")
            End Get
            Set(value As Integer)
                Setter("ChapterSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' StartDate and EndDate are stored independently, and this class applies no ordering check
        ''' between them.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property StartDate() As DateTime Implements IFundRaisingEventMaster.StartDate
            Get
                Return Getter(Of DateTime)("StartDate")
            End Get
            Set(value As DateTime)
                Setter("StartDate", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property EndDate() As DateTime Implements IFundRaisingEventMaster.EndDate
            Get
                Return Getter(Of DateTime)("EndDate")
            End Get
            Set(value As DateTime)
                Setter("EndDate", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property FiscalYearCode() As ICode Implements IFundRaisingEventMaster.FiscalYearCode
            Get
                Return Getter(Of ICode)("FiscalYearCode")
            End Get
            Set(value As ICode)
                Setter("FiscalYearCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Mirrors EventTypeCodeString for the fiscal year code but has no Implements clause, so it
        ''' is reachable through this class and not through IFundRaisingEventMaster.
        ''' </summary>
        <Bindable(True)>
        Public Property FiscalYearCodeString() As String
            Get
                Return Getter(Of String)("FiscalYearCode", true)
            End Get
            Set(value As String)
                ' Same lookup as the event type setter: the current FiscalYearCode object's List
                ' resolves the string, and ToCodeObject turns the match into the stored code.
                FiscalYearCode = FiscalYearCode.List(Value).ToCodeObject
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingEventMaster.ActiveFlag
            Get
                Return Getter(Of Boolean)("ActiveFlag")
            End Get
            Set(value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ApprovedFlag() As Boolean Implements IFundRaisingEventMaster.ApprovedFlag
            Get
                Return Getter(Of Boolean)("ApprovedFlag")
            End Get
            Set(value As Boolean)
                Setter("ApprovedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have getters only, so this class never writes
        ''' them; their values come from whatever fills the base storage.
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventMaster.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingEventMaster.AddedOn
            Get
                Return Getter(Of DateTime)("AddedOn")
            End Get
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventMaster.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingEventMaster.ChangedOn
            Get
                Return Getter(Of DateTime)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit values; this class only reports the stored Long.
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As long Implements IFundRaisingEventMaster.ConcurrencyId
            Get
                Return Getter(Of long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Related objects such as Details and the location and chapter customers are fetched
        ''' through Getter by name like plain values, so any loading behind them belongs to
        ''' BusinessObject.
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property Details() As IFundRaisingEventDetails Implements IFundRaisingEventMaster.Details
            Get
                Return Getter(Of IFundRaisingEventDetails)("Details")
            End Get
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property LocationCustomer() As API.CustomerInfo.ICustomer Implements IFundRaisingEventMaster.LocationCustomer
            Get
                Return Getter(Of API.CustomerInfo.ICustomer)("LocationCustomer")
            End Get
        End Property

        <Bindable(True)>
        Public Overridable ReadOnly Property ChapterCustomerInfo() As API.CustomerInfo.ICustomer Implements IFundRaisingEventMaster.ChapterCustomerInfo
            Get
                Return Getter(Of API.CustomerInfo.ICustomer)("ChapterCustomerInfo")
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field instead of a stored value. AddNewWalk below returns the same
        ''' interface type but does not touch this field in this class.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingWalkDetail() As IFundRaisingEventDetail Implements IFundRaisingEventMaster.FundRaisingWalkDetail
            Get
                Return _FundRaisingWalkDetail
            End Get
        End Property

        Public Overridable ReadOnly Property ApprovalTitle() As String Implements IFundRaisingEventMaster.ApprovalTitle
            Get
                Return _ApprovalTitle
            End Get
        End Property

        ''' <summary>
        ''' The Copy properties are plain read/write wrappers over Friend fields, so setting them
        ''' bypasses Setter and leaves the stored values unchanged.
        ''' </summary>
        Public Overridable Property CopyEventName() As String Implements IFundRaisingEventMaster.CopyEventName
            Get
                Return _CopyEventName
            End Get
            Set(value As String)
                _CopyEventName = Value
            End Set
        End Property

        Public Overridable Property CopyEventDate() As Date Implements IFundRaisingEventMaster.CopyEventDate
            Get
                Return _CopyEventDate
            End Get
            Set(value As Date)
                _CopyEventDate = Value
            End Set
        End Property

        Public Overridable Property CopyFiscalyearList() As ICodeList Implements IFundRaisingEventMaster.CopyFiscalyearList
            Get
                Return _CopyFiscalyearList
            End Get
            Set(value As ICodeList)
                _CopyFiscalyearList = Value
            End Set
        End Property

        Public Overridable Property CopyFiscalyear() As String Implements IFundRaisingEventMaster.CopyFiscalyear
            Get
                Return _CopyFiscalyear
            End Get
            Set(value As String)
                _CopyFiscalyear = Value
            End Set
        End Property

        Public Overridable Property CopyEventEndDate() As Date Implements IFundRaisingEventMaster.CopyEventEndDate
            Get
                Return _CopyEventEndDate
            End Get
            Set(value As Date)
                _CopyEventEndDate = Value
            End Set
        End Property

        Public Overridable Property CopyTBDFlag() As Boolean Implements IFundRaisingEventMaster.CopyTBDFlag
            Get
                Return _CopyTBDFlag
            End Get
            Set(value As Boolean)
                _CopyTBDFlag = Value
            End Set
        End Property

        Public Overridable ReadOnly Property FormattedStartDate() As String Implements IFundRaisingEventMaster.FormattedStartDate
            Get
                Return _FormattedStartDate
            End Get
        End Property

        Public Overridable ReadOnly Property FormattedStartTime() As String Implements IFundRaisingEventMaster.FormattedStartTime
            Get
                Return _FormattedStartTime
            End Get
        End Property

        Public Overridable ReadOnly Property FormattedEndDate() As String Implements IFundRaisingEventMaster.FormattedEndDate
            Get
                Return _FormattedEndDate
            End Get
        End Property

        Public Overridable ReadOnly Property FormattedEndTime() As String Implements IFundRaisingEventMaster.FormattedEndTime
            Get
                Return _FormattedEndTime
            End Get
        End Property

        Public Overridable ReadOnly Property PrimarySearchGroupLabelName() As String Implements IFundRaisingEventMaster.PrimarySearchGroupLabelName
            Get
                Return _PrimarySearchGroupLabelName
            End Get
        End Property

        ''' <summary>
        ''' WalkDetailInfo and the three task lists carry no Bindable attribute here, yet they are
        ''' still fetched through Getter by name.
        ''' </summary>
        Public Overridable ReadOnly Property WalkDetailInfo() As IFundRaisingEventDetailViewList Implements IFundRaisingEventMaster.WalkDetailInfo
            Get
                Return Getter(Of IFundRaisingEventDetailViewList)("WalkDetailInfo")
            End Get
        End Property

        Public Overridable Property CopyDemographics() As Boolean Implements IFundRaisingEventMaster.CopyDemographics
            Get
                Return _CopyDemographics
            End Get
            Set(value As Boolean)
                _CopyDemographics = Value
            End Set
        End Property

        ''' <summary>
        ''' CompletedTasks, IncompleteTasks and UnAssignedTasks use three separate Getter keys; this
        ''' class does not split one list into them.
        ''' </summary>
        Public Overridable ReadOnly Property CompletedTasks() As IFundRaisingEventTasksViewList Implements IFundRaisingEventMaster.CompletedTasks
            Get
                Return Getter(Of IFundRaisingEventTasksViewList)("CompletedTasks")
            End Get
        End Property

        Public Overridable ReadOnly Property IncompleteTasks() As IFundRaisingEventTasksViewList Implements IFundRaisingEventMaster.IncompleteTasks
            Get
                Return Getter(Of IFundRaisingEventTasksViewList)("IncompleteTasks")
            End Get
        End Property

        Public Overridable ReadOnly Property UnAssignedTasks() As IFundRaisingEventTasksViewList Implements IFundRaisingEventMaster.UnAssignedTasks
            Get
                Return Getter(Of IFundRaisingEventTasksViewList)("UnAssignedTasks")
            End Get
        End Property

        ''' <summary>
        ''' Stored through Setter, while PrimarySearchGroupLabelName is only a Friend field, so
        ''' changing the group here leaves that label as it was.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property PrimarySearchGroup() As String Implements IFundRaisingEventMaster.PrimarySearchGroup
            Get
                Return Getter(Of String)("PrimarySearchGroup")
            End Get
            Set(value As String)
                Setter("PrimarySearchGroup", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property LocationCity() As String Implements IFundRaisingEventMaster.LocationCity
            Get
                Return Getter(Of String)("LocationCity")
            End Get
            Set(value As String)
                Setter("LocationCity", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property LocationState() As String Implements IFundRaisingEventMaster.LocationState
            Get
                Return Getter(Of String)("LocationState")
            End Get
            Set(value As String)
                Setter("LocationState", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property FunctionTheme() As String Implements IFundRaisingEventMaster.FunctionTheme
            Get
                Return Getter(Of String)("FunctionTheme")
            End Get
            Set(value As String)
                Setter("FunctionTheme", Value)
            End Set
        End Property

        <Bindable(True)>
        Public Overridable Property ImageUrl() As String Implements IFundRaisingEventMaster.ImageUrl
            Get
                Return Getter(Of String)("ImageUrl")
            End Get
            Set(value As String)
                Setter("ImageUrl", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property HasAuctionEvents() As Boolean Implements IFundRaisingEventMaster.HasAuctionEvents
            Get
                Return _HasAuctionEvents
            End Get
        End Property

        Public Overridable ReadOnly Property HasAuctionItems() As Boolean Implements IFundRaisingEventMaster.HasAuctionItems
            Get
                Return _HasAuctionItems
            End Get
        End Property

        <Bindable(True)>
        Public Overridable Property WebEnabledFlag() As Boolean Implements IFundRaisingEventMaster.WebEnabledFlag
            Get
                Return Getter(Of Boolean)("WebEnabledFlag")
            End Get
            Set(value As Boolean)
                Setter("WebEnabledFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read from storage, while HasAuctionItems reads its own field, so this class does not
        ''' keep the two in step.
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property AuctionItems() As IFundRaisingAuctionItems Implements IFundRaisingEventMaster.AuctionItems
            Get
                Return Getter(Of IFundRaisingAuctionItems)("AuctionItems")
            End Get
        End Property

        ''' <summary>
        ''' Settable and of the same Long type as FundRaisingEventMasterId, unlike the getter-only
        ''' audit values.
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property PreviousFundRaisingEventMasterId() As long Implements IFundRaisingEventMaster.PreviousFundRaisingEventMasterId
            Get
                Return Getter(Of long)("PreviousFundRaisingEventMasterId")
            End Get
            Set(value As long)
                Setter("PreviousFundRaisingEventMasterId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Getter only, but still named last in the order that PropertyDescriptors applies.
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property LocationCountryCode() As String Implements IFundRaisingEventMaster.LocationCountryCode
            Get
                Return Getter(Of String)("LocationCountryCode")
            End Get
        End Property


        ''' <summary>
        ''' Each operation method below is Overridable and throws NotImplementedException with a
        ''' message naming itself, so a call succeeds only on a derived class that overrides it.
        ''' </summary>
        Public Overridable Function ValidateEventBeforeCopy() As String Implements IFundRaisingEventMaster.ValidateEventBeforeCopy
            Throw New System.NotImplementedException(" ValidateEventBeforeCopy is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Declared Boolean, but it throws before returning any value.
        ''' </summary>
        Public Overridable Function IsSetupComplete() As Boolean Implements IFundRaisingEventMaster.IsSetupComplete
            Throw New System.NotImplementedException(" IsSetupComplete is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Declared to return a Long, but it throws before producing one.
        ''' </summary>
        Public Overridable Function CopyEvent() As Long Implements IFundRaisingEventMaster.CopyEvent
            Throw New System.NotImplementedException(" CopyEvent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Declared to return an IFundRaisingEventDetail; here it throws without touching
        ''' _FundRaisingWalkDetail.
        ''' </summary>
        Public Overridable Function AddNewWalk() As IFundRaisingEventDetail Implements IFundRaisingEventMaster.AddNewWalk
            Throw New System.NotImplementedException(" AddNewWalk is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes the registrant's Long id, but the body throws before any check on it.
        ''' </summary>
        Public Overridable Function MakeCaptain(RegistrantID As Long) As Boolean Implements IFundRaisingEventMaster.MakeCaptain
            Throw New System.NotImplementedException(" MakeCaptain is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Shared, so it needs no instance. It works on the API type that App maps to
        ''' IFundRaisingEventMaster, which is not necessarily this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Dim tmp(29) gives 30 slots, indices 0 to 29, one for each name below. Adding a name
            ' means raising this bound as well, or the assignment at the new index throws
            ' IndexOutOfRangeException.
            Dim tmp(29) As String
            ' A single-slot array that holds the attribute filter passed to GetProperties.
            Dim attrs(0) As System.Attribute
            tmp(0) = "FundRaisingEventMasterId"
            tmp(1) = "OrganizationId"
            tmp(2) = "OrganizationUnitId"
            tmp(3) = "EventTypeCode"
            tmp(4) = "FunctionName"
            tmp(5) = "LongDescription"
            tmp(6) = "ShortDescription"
            tmp(7) = "LocationMasterCustomerId"
            tmp(8) = "LocationSubCustomerId"
            tmp(9) = "LocationName"
            tmp(10) = "ChapterMasterCustomerId"
            tmp(11) = "ChapterSubCustomerId"
            tmp(12) = "StartDate"
            tmp(13) = "EndDate"
            tmp(14) = "FiscalYearCode"
            tmp(15) = "ActiveFlag"
            tmp(16) = "ApprovedFlag"
            tmp(17) = "AddedBy"
            tmp(18) = "AddedOn"
            tmp(19) = "ChangedBy"
            tmp(20) = "ChangedOn"
            tmp(21) = "ConcurrencyId"
            tmp(22) = "PrimarySearchGroup"
            tmp(23) = "LocationCity"
            tmp(24) = "LocationState"
            tmp(25) = "FunctionTheme"
            tmp(26) = "ImageUrl"
            tmp(27) = "WebEnabledFlag"
            tmp(28) = "PreviousFundRaisingEventMasterId"
            tmp(29) = "LocationCountryCode"
            ' Bindable(True) is the only filter, so the result holds the properties that match it
            ' on the resolved type.
            attrs(0) = New System.ComponentModel.BindableAttribute(True)
            ' App.GetAPITypeForInterface picks the concrete type, and App.TypeCache.GetProperties
            ' returns its descriptors matching attrs.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventMaster)), attrs)
            ' Sort with a string array returns a new collection. The named properties come first,
            ' in array order (FundRaisingEventMasterId, then OrganizationId, then
            ' OrganizationUnitId, and so on), and any returned property not in the array follows
            ' in the collection's default alphabetical order.
            Return pdc.Sort(tmp)
        End Function

    End Class


End Namespace
