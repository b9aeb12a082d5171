' Exposes one fund-raising event detail record as a read-only business object. Every property
' passes a fixed field name to the inherited Getter and returns the result as its declared type,
' so the class keeps no fields of its own. The constructors only forward to matching base
' constructors. An item can be built on its own, inside a collection with or without a DataRow,
' from a schema, or during deserialization. Coded fields come in pairs: an ICode property and a
' String twin that reads the same field with True as Getter's second argument. ContainerType names
' the list type for these items, and the shared PropertyDescriptors function returns a property
' set ordered by a fixed list of field names.
Namespace FundRaisingInfo
''' <summary>
''' Serializable marks the type for runtime serialization. Together with the (info, context)
''' constructor further down, it lets instances be restored from a serialized stream. The
''' Description text is metadata only, and none of the getters read it.
''' </summary>
<System.Serializable()>
<System.ComponentModel.Description("Fund Raising Event Detail View")>
Public Class FundRaisingEventDetailView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView

    ''' <summary>
    ''' Takes no container, row or schema, so whatever defaults apply come from the parameterless
    ''' base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Places the item in a container while giving it no backing row yet.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' CType gives Nothing the static type DataRow. The call therefore binds to the base
        ' constructor that takes a container and a row, whatever other two-argument base overloads
        ' exist, and passes it an empty row.
        MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub

    ''' <summary>
    ''' Both the container and the row go straight to the base unchecked, so any validation of a
    ''' Nothing argument or a row with the wrong shape is left to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item from a schema instead of a container, and supplies no row at this level.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Matches the constructor signature .NET serialization calls for ISerializable types. It
    ''' forwards the stored info and context to the base, and since this class adds no state,
    ''' nothing extra is read here.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Names FundRaisingEventDetailViewList as this item's container type. Renaming or replacing
    ''' that list class means changing this line as well.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(FundRaisingEventDetailViewList)
        End Get
    End Property

    '{ Property: "FundRaisingEventMasterId"
    Public Overridable ReadOnly Property FundRaisingEventMasterId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FundRaisingEventMasterId
        Get
            ' Each getter hands its field name as a string to the inherited Getter. The compiler
            ' does not check that string, so it must match the name the base resolves, and
            ' renaming a property does not rename the field it reads.
            Return Getter("FundRaisingEventMasterId")
        End Get
    End Property '}

    '{ Property: "FundRaisingEventDetailId"
    Public Overridable ReadOnly Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FundRaisingEventDetailId
        Get
            ' PropertyDescriptors lists this id second, straight after the master id, so the two
            ' ids lead any list of names it orders.
            Return Getter("FundRaisingEventDetailId")
        End Get
    End Property '}

    '{ Property: "EventTypeCode"
    Public Overridable ReadOnly Property EventTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventTypeCode
        Get
            ' Returns the coded form of the field as ICode. EventTypeCodeString below reads the
            ' same field name.
            Return Getter("EventTypeCode")
        End Get
    End Property '}

    '{ Property: "EventTypeCodeString"
    Public ReadOnly Property EventTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventTypeCodeString
        Get
            ' Reads the same field as EventTypeCode but passes True as Getter's second argument
            ' and returns the result as String. This property is not Overridable, so a subclass
            ' that overrides EventTypeCode does not change what it returns, because it still reads
            ' the field directly by name.
            Return Getter("EventTypeCode", True)
        End Get
    End Property '}

    '{ Property: "EventTypeSubcode"
    Public Overridable ReadOnly Property EventTypeSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventTypeSubcode
        Get
            ' Works like the type code pair above, with EventTypeSubcodeString as its String twin.
            Return Getter("EventTypeSubcode")
        End Get
    End Property '}

    '{ Property: "EventTypeSubcodeString"
    Public ReadOnly Property EventTypeSubcodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventTypeSubcodeString
        Get
            ' String twin of EventTypeSubcode, read with the True flag and not overridable.
            Return Getter("EventTypeSubcode", True)
        End Get
    End Property '}

    '{ Property: "EventName"
    Public Overridable ReadOnly Property EventName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventName
        Get
            ' A plain string field, returned as Getter supplies it with no trimming or defaulting
            ' here.
            Return Getter("EventName")
        End Get
    End Property '}

    '{ Property: "EventStatusCode"
    Public Overridable ReadOnly Property EventStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventStatusCode
        Get
            Return Getter("EventStatusCode")
        End Get
    End Property '}

    '{ Property: "EventStatusCodeString"
    Public ReadOnly Property EventStatusCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventStatusCodeString
        Get
            ' Like the other String twins, this property is left out of the name list in
            ' PropertyDescriptors, so the sort gives it no fixed position.
            Return Getter("EventStatusCode", True)
        End Get
    End Property '}

    '{ Property: "EventStatusDate"
    Public Overridable ReadOnly Property EventStatusDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventStatusDate
        Get
            ' Date is a value type, so VB converts a Nothing result from Getter to the default
            ' date rather than returning Nothing. The other Date, Long, Integer, Decimal and
            ' Boolean getters behave the same way.
            Return Getter("EventStatusDate")
        End Get
    End Property '}

    '{ Property: "EventDescription"
    Public Overridable ReadOnly Property EventDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventDescription
        Get
            ' EventDescription and AlternateDescription are separate fields, and neither falls
            ' back to the other when empty.
            Return Getter("EventDescription")
        End Get
    End Property '}

    '{ Property: "AlternateDescription"
    Public Overridable ReadOnly Property AlternateDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AlternateDescription
        Get
            Return Getter("AlternateDescription")
        End Get
    End Property '}

    '{ Property: "LocationMasterCustomerId"
    Public Overridable ReadOnly Property LocationMasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.LocationMasterCustomerId
        Get
            ' The location customer is split across this string id and the integer
            ' LocationSubCustomerId below. PropertyDescriptors keeps the two side by side, and the
            ' chair fields further down use the same split.
            Return Getter("LocationMasterCustomerId")
        End Get
    End Property '}

    '{ Property: "LocationSubCustomerId"
    Public Overridable ReadOnly Property LocationSubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.LocationSubCustomerId
        Get
            Return Getter("LocationSubCustomerId")
        End Get
    End Property '}

    '{ Property: "LocationName"
    Public Overridable ReadOnly Property LocationName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.LocationName
        Get
            Return Getter("LocationName")
        End Get
    End Property '}

    '{ Property: "TbdStartDateFlag"
    Public Overridable ReadOnly Property TbdStartDateFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.TbdStartDateFlag
        Get
            Return Getter("TbdStartDateFlag")
        End Get
    End Property '}

    '{ Property: "StartDate"
    Public Overridable ReadOnly Property StartDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.StartDate
        Get
            ' No order between StartDate and EndDate is enforced here, and TbdStartDateFlag does
            ' not change what StartDate returns. Each value is returned as Getter supplies it.
            Return Getter("StartDate")
        End Get
    End Property '}

    '{ Property: "EndDate"
    Public Overridable ReadOnly Property EndDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EndDate
        Get
            Return Getter("EndDate")
        End Get
    End Property '}

    '{ Property: "EventSeasonCode"
    Public Overridable ReadOnly Property EventSeasonCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventSeasonCode
        Get
            Return Getter("EventSeasonCode")
        End Get
    End Property '}

    '{ Property: "EventSeasonCodeString"
    Public ReadOnly Property EventSeasonCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventSeasonCodeString
        Get
            ' String twin of EventSeasonCode, read with the True flag.
            Return Getter("EventSeasonCode", True)
        End Get
    End Property '}

    '{ Property: "ProjectNumber"
    Public Overridable ReadOnly Property ProjectNumber() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ProjectNumber
        Get
            Return Getter("ProjectNumber")
        End Get
    End Property '}

    '{ Property: "RegistrantCapacity"
    Public Overridable ReadOnly Property RegistrantCapacity() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.RegistrantCapacity
        Get
            ' RegistrantCapacity is a Long, while CapacityTotal and CapacityOther further down are
            ' Decimal. The class never compares or combines them.
            Return Getter("RegistrantCapacity")
        End Get
    End Property '}

    '{ Property: "AppealCode"
    Public Overridable ReadOnly Property AppealCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AppealCode
        Get
            Return Getter("AppealCode")
        End Get
    End Property '}

    '{ Property: "AppealCodeString"
    Public ReadOnly Property AppealCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AppealCodeString
        Get
            ' String twin of AppealCode, read with the True flag.
            Return Getter("AppealCode", True)
        End Get
    End Property '}

    '{ Property: "RequiresRegistrationFlag"
    Public Overridable ReadOnly Property RequiresRegistrationFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.RequiresRegistrationFlag
        Get
            ' RequiresRegistrationFlag and RegistrationCutoffDate are read independently, so a
            ' cutoff date is returned even when the flag is False.
            Return Getter("RequiresRegistrationFlag")
        End Get
    End Property '}

    '{ Property: "RegistrationCutoffDate"
    Public Overridable ReadOnly Property RegistrationCutoffDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.RegistrationCutoffDate
        Get
            Return Getter("RegistrationCutoffDate")
        End Get
    End Property '}

    '{ Property: "CheckInDate"
    Public Overridable ReadOnly Property CheckInDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.CheckInDate
        Get
            Return Getter("CheckInDate")
        End Get
    End Property '}

    '{ Property: "Venue"
    Public Overridable ReadOnly Property Venue() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.Venue
        Get
            Return Getter("Venue")
        End Get
    End Property '}

    '{ Property: "City"
    Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.City
        Get
            Return Getter("City")
        End Get
    End Property '}

    '{ Property: "State"
    Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.State
        Get
            Return Getter("State")
        End Get
    End Property '}

    '{ Property: "CountryCode"
    Public Overridable ReadOnly Property CountryCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.CountryCode
        Get
            Return Getter("CountryCode")
        End Get
    End Property '}

    '{ Property: "Distance"
    Public Overridable ReadOnly Property Distance() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.Distance
        Get
            ' Distance is returned as a Decimal with no unit conversion or rounding in this class.
            Return Getter("Distance")
        End Get
    End Property '}

    '{ Property: "FiscalYearCode"
    Public Overridable ReadOnly Property FiscalYearCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FiscalYearCode
        Get
            Return Getter("FiscalYearCode")
        End Get
    End Property '}

    '{ Property: "FiscalYearCodeString"
    Public ReadOnly Property FiscalYearCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FiscalYearCodeString
        Get
            ' String twin of FiscalYearCode, read with the True flag.
            Return Getter("FiscalYearCode", True)
        End Get
    End Property '}

    '{ Property: "RequiredEventFlag"
    Public Overridable ReadOnly Property RequiredEventFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.RequiredEventFlag
        Get
            Return Getter("RequiredEventFlag")
        End Get
    End Property '}

    '{ Property: "Comments"
    Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.Comments
        Get
            Return Getter("Comments")
        End Get
    End Property '}

    '{ Property: "SortOrder"
    Public Overridable ReadOnly Property SortOrder() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.SortOrder
        Get
            ' SortOrder is only exposed here. This class does not use it to order items;
            ' PropertyDescriptors orders properties by its own name list instead.
            Return Getter("SortOrder")
        End Get
    End Property '}

    '{ Property: "VolunteersEventFlag"
    Public Overridable ReadOnly Property VolunteersEventFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.VolunteersEventFlag
        Get
            Return Getter("VolunteersEventFlag")
        End Get
    End Property '}

    '{ Property: "AuctionTypes"
    Public Overridable ReadOnly Property AuctionTypes() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AuctionTypes
        Get
            Return Getter("AuctionTypes")
        End Get
    End Property '}

    '{ Property: "TaxableFlag"
    Public Overridable ReadOnly Property TaxableFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.TaxableFlag
        Get
            Return Getter("TaxableFlag")
        End Get
    End Property '}

    '{ Property: "SpecialTaxableFlag"
    Public Overridable ReadOnly Property SpecialTaxableFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.SpecialTaxableFlag
        Get
            Return Getter("SpecialTaxableFlag")
        End Get
    End Property '}

    '{ Property: "ChairMasterCustomerId"
    Public Overridable ReadOnly Property ChairMasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ChairMasterCustomerId
        Get
            ' The chair customer is split into a string master id and the integer sub id below,
            ' matching the location fields.
            Return Getter("ChairMasterCustomerId")
        End Get
    End Property '}

    '{ Property: "ChairSubCustomerId"
    Public Overridable ReadOnly Property ChairSubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ChairSubCustomerId
        Get
            Return Getter("ChairSubCustomerId")
        End Get
    End Property '}

    '{ Property: "PreviousFundRaisingEventMasterId"
    Public Overridable ReadOnly Property PreviousFundRaisingEventMasterId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.PreviousFundRaisingEventMasterId
        Get
            ' The previous master id and detail id form a pair like the current ids at the top,
            ' but each is read on its own. Nothing here checks that they point to an existing
            ' event.
            Return Getter("PreviousFundRaisingEventMasterId")
        End Get
    End Property '}

    '{ Property: "PreviousFundRaisingEventDetailId"
    Public Overridable ReadOnly Property PreviousFundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.PreviousFundRaisingEventDetailId
        Get
            Return Getter("PreviousFundRaisingEventDetailId")
        End Get
    End Property '}

    '{ Property: "CapacityTotal"
    Public Overridable ReadOnly Property CapacityTotal() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.CapacityTotal
        Get
            ' CapacityTotal and CapacityOther are separate fields. The class does not derive
            ' either one from the other or from RegistrantCapacity.
            Return Getter("CapacityTotal")
        End Get
    End Property '}

    '{ Property: "CapacityOther"
    Public Overridable ReadOnly Property CapacityOther() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.CapacityOther
        Get
            Return Getter("CapacityOther")
        End Get
    End Property '}

    '{ Property: "ActiveFlag"
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ActiveFlag
        Get
            ' ActiveFlag and NationalFlag are plain Boolean reads, and no getter here filters on
            ' them.
            Return Getter("ActiveFlag")
        End Get
    End Property '}

    '{ Property: "NationalFlag"
    Public Overridable ReadOnly Property NationalFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.NationalFlag
        Get
            Return Getter("NationalFlag")
        End Get
    End Property '}

    '{ Property: "AddedBy"
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AddedBy
        Get
            ' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn are read-only here, and
            ' nothing in this class updates them.
            Return Getter("AddedBy")
        End Get
    End Property '}

    '{ Property: "AddedOn"
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property '}

    '{ Property: "ChangedBy"
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property '}

    '{ Property: "ChangedOn"
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property '}

    '{ Property: "ConcurrencyId"
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.ConcurrencyId
        Get
            ' ConcurrencyId is exposed read-only like the rest. The class only reads it and
            ' performs no concurrency check itself.
            Return Getter("ConcurrencyId")
        End Get
    End Property '}

    '{ Property: "FundRaisingEventCompanyForecasts"
    Public Overridable ReadOnly Property FundRaisingEventCompanyForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FundRaisingEventCompanyForecasts
        Get
            ' Returns an interface-typed list from Getter by name. This property and the two below
            ' it are the only members returning collections, and all three are left out of the
            ' PropertyDescriptors name list.
            Return Getter("FundRaisingEventCompanyForecasts")
        End Get
    End Property '}

    '{ Property: "FundEventTeamLinks"
    Public Overridable ReadOnly Property FundEventTeamLinks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.FundEventTeamLinks
        Get
            ' The property name FundEventTeamLinks and the field string it reads must stay
            ' identical, as with every other getter.
            Return Getter("FundEventTeamLinks")
        End Get
    End Property '}

    '{ Property: "EventWalkers"
    Public Overridable ReadOnly Property EventWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView.EventWalkers
        Get
            ' The property name EventWalkers differs in form from its return type,
            ' IFundRaisingEventRegistrants. The getter looks up the field by the string
            ' "EventWalkers", not by the type name.
            Return Getter("EventWalkers")
        End Get
    End Property '}

    '{ PropertyDescriptorCollection
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so attributes(0) holds one attribute and
        ' properties(47) holds 48 names, at indexes 0 to 47. Adding a field means raising this
        ' bound as well; otherwise the new assignment throws IndexOutOfRangeException at run time.
        Dim attributes(0) As System.Attribute
        Dim properties(47) As String
        ' The order of these names is the order the returned collection follows. It tracks the
        ' property declarations above but leaves out the String twins and the three collection
        ' properties.
        properties(0) = "FundRaisingEventMasterId"
        properties(1) = "FundRaisingEventDetailId"
        properties(2) = "EventTypeCode"
        properties(3) = "EventTypeSubcode"
        properties(4) = "EventName"
        properties(5) = "EventStatusCode"
        properties(6) = "EventStatusDate"
        properties(7) = "EventDescription"
        properties(8) = "AlternateDescription"
        properties(9) = "LocationMasterCustomerId"
        properties(10) = "LocationSubCustomerId"
        properties(11) = "LocationName"
        properties(12) = "TbdStartDateFlag"
        properties(13) = "StartDate"
        properties(14) = "EndDate"
        properties(15) = "EventSeasonCode"
        properties(16) = "ProjectNumber"
        properties(17) = "RegistrantCapacity"
        properties(18) = "AppealCode"
        properties(19) = "RequiresRegistrationFlag"
        properties(20) = "RegistrationCutoffDate"
        properties(21) = "CheckInDate"
        properties(22) = "Venue"
        properties(23) = "City"
        properties(24) = "State"
        properties(25) = "CountryCode"
        properties(26) = "Distance"
        properties(27) = "FiscalYearCode"
        properties(28) = "RequiredEventFlag"
        properties(29) = "Comments"
        properties(30) = "SortOrder"
        properties(31) = "VolunteersEventFlag"
        properties(32) = "AuctionTypes"
        properties(33) = "TaxableFlag"
        properties(34) = "SpecialTaxableFlag"
        properties(35) = "ChairMasterCustomerId"
        properties(36) = "ChairSubCustomerId"
        properties(37) = "PreviousFundRaisingEventMasterId"
        properties(38) = "PreviousFundRaisingEventDetailId"
        properties(39) = "CapacityTotal"
        properties(40) = "CapacityOther"
        properties(41) = "ActiveFlag"
        properties(42) = "NationalFlag"
        properties(43) = "AddedBy"
        properties(44) = "AddedOn"
        properties(45) = "ChangedBy"
        properties(46) = "ChangedOn"
        properties(47) = "ConcurrencyId"
        ' This single BindableAttribute(True) is the only attribute in the array passed to the
        ' property lookup.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the API type for the interface and gets its descriptors from App.TypeCache with
        ' the attribute array. It then calls PropertyDescriptorCollection.Sort with the name list,
        ' which returns a new collection with the listed names first, in array order, followed by
        ' any others. For example, FundRaisingEventMasterId comes first and ConcurrencyId sits at
        ' index 47 when every listed name is present. Because the function is Shared, it describes
        ' the type without needing an instance.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetailView)), attributes).Sort(properties)
    End Function '}

End Class
End Namespace
