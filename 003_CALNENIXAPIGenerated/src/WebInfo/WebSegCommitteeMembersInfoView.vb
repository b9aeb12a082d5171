' Wraps one record of committee member, contact, address and segment fields as a typed business
' object on top of BusinessObject, exposed through IWebSegCommitteeMembersInfoView. Every property
' reads its value from the base class through Getter, keyed by a column name string, and converts
' it with a Visual Basic conversion function, so each property name, its key string and the
' matching entry in PropertyDescriptors must stay spelled alike. The constructors only forward to
' BusinessObject, whether the object is standalone, created empty inside a collection, loaded from
' a DataRow, built from a schema or rebuilt by deserialization. PropertyDescriptors hands data
' binding the interface's bindable properties in a fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo

Namespace WebInfo

    ''' <summary>
    ''' WebSegCommitteeMembersInfoView business object implementation
    ''' </summary>
    <Serializable, Description("Web Seg Committee Members Info View")>
    Public Class WebSegCommitteeMembersInfoView
        Inherits BusinessObject
        Implements IWebSegCommitteeMembersInfoView

        ''' <summary>
        ''' instantiates new business object, new record, standalone
        ''' </summary>
        Public Sub New()
            ' Forwards to the parameterless base constructor, so any defaults for a fresh
            ' standalone record come from BusinessObject.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' instantiates new business object, new record, part of container
        ''' </summary>
        ''' <param name="Container">the container to which this object belongs</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' The Nothing is cast to DataRow so that the call binds to the base overload taking a
            ' container and a row; passing a null row is what makes this an empty new record
            ' rather than one loaded from data.
            MyBase.New(Container, DirectCast(Nothing, DataRow))
        End Sub

        ''' <summary>
        ''' instantiates new business object, loads from row, part of container
        ''' </summary>
        ''' <param name="Container">the container to which this object belongs</param>
        ''' <param name="Row">the row to be used to initialize this object</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' The row is handed to the base class unchanged; the properties below only read it
            ' back later through Getter, so its column names must match the key strings used in
            ' this class.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' instantiates new business object, new record, standalone
        ''' </summary>
        ''' <param name="Schema">the schema definition to be used for this item</param>
        Public Sub New(ByVal Schema As ISchema)
            ' The schema goes straight to the base class, which decides how the fields of this
            ' standalone record are defined.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' instantiates new business object, deserializing information
        ''' </summary>
        ''' <param name="info">the serialization info</param>
        ''' <param name="context">the serialization context</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The serialization machinery calls a constructor with this exact signature when
            ' rebuilding an object of a Serializable type, so removing it would stop
            ' deserialization of this class through that route.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' container type accessor, used mostly for derived types
        ''' </summary>
        ''' <value>the type of the container for lookup purposes</value>
        Public Overrides ReadOnly Property ContainerType() As Global.System.Type
            Get
                ' Returns the list type rather than this class, so any code that resolves the
                ' owning collection from an item gets WebSegCommitteeMembersInfoViewList.
                Return GetType(WebSegCommitteeMembersInfoViewList)
            End Get
        End Property

        ''' <summary>
        ''' MasterCustomerId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Master Customer ID")>
        Overridable ReadOnly Property MasterCustomerId() As String Implements IWebSegCommitteeMembersInfoView.MasterCustomerId
            Get
                ' CStr turns a Nothing result into Nothing, but a value it cannot convert, such as
                ' DBNull, raises InvalidCastException, so callers see whatever the base Getter
                ' supplies for empty columns.
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' SubCustomerId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Sub Customer ID")>
        Overridable ReadOnly Property SubCustomerId() As Integer Implements IWebSegCommitteeMembersInfoView.SubCustomerId
            Get
                ' CInt maps Nothing to 0 and rounds a fractional numeric value to the nearest
                ' integer (banker's rounding, so 2.5 gives 2), and a number outside the Integer
                ' range raises OverflowException.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' OrganizationId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Organization ID")>
        Overridable ReadOnly Property OrganizationId() As String Implements IWebSegCommitteeMembersInfoView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

        ''' <summary>
        ''' OrganizationUnitId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Organization Unit ID")>
        Overridable ReadOnly Property OrganizationUnitId() As String Implements IWebSegCommitteeMembersInfoView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        ''' <summary>
        ''' LabelName property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Label Name")>
        Overridable ReadOnly Property LabelName() As String Implements IWebSegCommitteeMembersInfoView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
        End Property

        ''' <summary>
        ''' SearchName property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("SearchName")>
        Overridable ReadOnly Property SearchName() As String Implements IWebSegCommitteeMembersInfoView.SearchName
            Get
                Return CStr(Getter("SearchName"))
            End Get
        End Property

        ''' <summary>
        ''' PrimaryPhone property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Primary Phone")>
        Overridable ReadOnly Property PrimaryPhone() As String Implements IWebSegCommitteeMembersInfoView.PrimaryPhone
            Get
                Return CStr(Getter("PrimaryPhone"))
            End Get
        End Property

        ''' <summary>
        ''' PrimaryFax property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Primary Fax")>
        Overridable ReadOnly Property PrimaryFax() As String Implements IWebSegCommitteeMembersInfoView.PrimaryFax
            Get
                Return CStr(Getter("PrimaryFax"))
            End Get
        End Property

        ''' <summary>
        ''' PrimaryEmailAddress property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Primary Email Address")>
        Overridable ReadOnly Property PrimaryEmailAddress() As String Implements IWebSegCommitteeMembersInfoView.PrimaryEmailAddress
            Get
                Return CStr(Getter("PrimaryEmailAddress"))
            End Get
        End Property

        ''' <summary>
        ''' AllowEmailFlag property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Allow Email?")>
        Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements IWebSegCommitteeMembersInfoView.AllowEmailFlag
            Get
                ' CBool maps Nothing to False and any non-zero number to True, so a numeric flag
                ' column of 1 reads as True and 0 as False.
                Return CBool(Getter("AllowEmailFlag"))
            End Get
        End Property

        ''' <summary>
        ''' PublishPrimaryEmailFlag property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Publish Primary Email?")>
        Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements IWebSegCommitteeMembersInfoView.PublishPrimaryEmailFlag
            Get
                Return CBool(Getter("PublishPrimaryEmailFlag"))
            End Get
        End Property

        ''' <summary>
        ''' CommitteeMemberId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Committee Member ID")>
        Overridable ReadOnly Property CommitteeMemberId() As Long Implements IWebSegCommitteeMembersInfoView.CommitteeMemberId
            Get
                ' CLng widens to Long, so an identifier above the Integer range still reads
                ' correctly here, unlike the Integer-typed SubCustomerId and CommitteeSubCustomer.
                Return CLng(Getter("CommitteeMemberId"))
            End Get
        End Property

        ''' <summary>
        ''' CommitteeMasterCustomer property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Committee Master Customer ID")>
        Overridable ReadOnly Property CommitteeMasterCustomer() As String Implements IWebSegCommitteeMembersInfoView.CommitteeMasterCustomer
            Get
                Return CStr(Getter("CommitteeMasterCustomer"))
            End Get
        End Property

        ''' <summary>
        ''' CommitteeSubCustomer property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Committee Sub Customer ID")>
        Overridable ReadOnly Property CommitteeSubCustomer() As Integer Implements IWebSegCommitteeMembersInfoView.CommitteeSubCustomer
            Get
                Return CInt(Getter("CommitteeSubCustomer"))
            End Get
        End Property

        ''' <summary>
        ''' PositionCode property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Position ID")>
        Overridable ReadOnly Property PositionCode() As ICode Implements IWebSegCommitteeMembersInfoView.PositionCode
            Get
                ' CType to ICode does no conversion: Nothing passes through as Nothing, and a
                ' stored value that does not implement ICode raises InvalidCastException.
                Return CType(Getter("PositionCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' PositionCode property data label value accessor
        ''' </summary>
        Public ReadOnly Property PositionCodeString() As String
            Get
                ' Reads the same PositionCode column through the two-argument Getter overload with
                ' True and converts to String instead of casting to ICode; this member is not part
                ' of the interface, is not Overridable and is absent from the PropertyDescriptors
                ' column list.
                Return CStr(Getter("PositionCode", True))
            End Get
        End Property

        ''' <summary>
        ''' BeginDate property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Begin Date")>
        Overridable ReadOnly Property BeginDate() As Date Implements IWebSegCommitteeMembersInfoView.BeginDate
            Get
                ' CDate maps Nothing to the default Date (midnight, 1 January of year 1), so an
                ' empty begin date is indistinguishable from that value, and a string that is not
                ' a valid date raises InvalidCastException.
                Return CDate(Getter("BeginDate"))
            End Get
        End Property

        ''' <summary>
        ''' EndDate property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("End Date")>
        Overridable ReadOnly Property EndDate() As Date Implements IWebSegCommitteeMembersInfoView.EndDate
            Get
                ' Same conversion rules as BeginDate; nothing here checks that EndDate is later
                ' than BeginDate.
                Return CDate(Getter("EndDate"))
            End Get
        End Property

        ''' <summary>
        ''' VotingStatusCode property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Voting Status Code")>
        Overridable ReadOnly Property VotingStatusCode() As ICode Implements IWebSegCommitteeMembersInfoView.VotingStatusCode
            Get
                ' Same pass-through cast as PositionCode, so a caller must check for Nothing
                ' before using the code object.
                Return CType(Getter("VotingStatusCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' VotingStatusCode property data label value accessor
        ''' </summary>
        Public ReadOnly Property VotingStatusCodeString() As String
            Get
                ' Like PositionCodeString, this String form uses the Getter overload with True and
                ' is left out of both the interface and the descriptor list.
                Return CStr(Getter("VotingStatusCode", True))
            End Get
        End Property

        ''' <summary>
        ''' PositionSubcode property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Position Subcode")>
        Overridable ReadOnly Property PositionSubcode() As ICode Implements IWebSegCommitteeMembersInfoView.PositionSubcode
            Get
                ' Same pass-through ICode cast as PositionCode and VotingStatusCode.
                Return CType(Getter("PositionSubcode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' PositionSubcode property data label value accessor
        ''' </summary>
        Public ReadOnly Property PositionSubcodeString() As String
            Get
                ' The third of the String label forms, read with the same True flag as the other
                ' two.
                Return CStr(Getter("PositionSubcode", True))
            End Get
        End Property

        ''' <summary>
        ''' Comments property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Comments")>
        Overridable ReadOnly Property Comments() As String Implements IWebSegCommitteeMembersInfoView.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
        End Property

        ''' <summary>
        ''' Address1 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Address Line 1")>
        Overridable ReadOnly Property Address1() As String Implements IWebSegCommitteeMembersInfoView.Address1
            Get
                Return CStr(Getter("Address1"))
            End Get
        End Property

        ''' <summary>
        ''' Address2 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Address Line 2")>
        Overridable ReadOnly Property Address2() As String Implements IWebSegCommitteeMembersInfoView.Address2
            Get
                Return CStr(Getter("Address2"))
            End Get
        End Property

        ''' <summary>
        ''' Address3 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Address Line 3")>
        Overridable ReadOnly Property Address3() As String Implements IWebSegCommitteeMembersInfoView.Address3
            Get
                Return CStr(Getter("Address3"))
            End Get
        End Property

        ''' <summary>
        ''' Address4 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Address Line 4")>
        Overridable ReadOnly Property Address4() As String Implements IWebSegCommitteeMembersInfoView.Address4
            Get
                Return CStr(Getter("Address4"))
            End Get
        End Property

        ''' <summary>
        ''' City property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("City")>
        Overridable ReadOnly Property City() As String Implements IWebSegCommitteeMembersInfoView.City
            Get
                Return CStr(Getter("City"))
            End Get
        End Property

        ''' <summary>
        ''' State property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("State")>
        Overridable ReadOnly Property State() As String Implements IWebSegCommitteeMembersInfoView.State
            Get
                Return CStr(Getter("State"))
            End Get
        End Property

        ''' <summary>
        ''' PostalCode property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Postal Code")>
        Overridable ReadOnly Property PostalCode() As String Implements IWebSegCommitteeMembersInfoView.PostalCode
            Get
                Return CStr(Getter("PostalCode"))
            End Get
        End Property

        ''' <summary>
        ''' FormattedAddress property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Formatted Address")>
        Overridable ReadOnly Property FormattedAddress() As String Implements IWebSegCommitteeMembersInfoView.FormattedAddress
            Get
                ' Read like any other column; this class does not assemble it from Address1 to
                ' Address4, City, State or PostalCode, so it can differ from those fields if the
                ' source data does.
                Return CStr(Getter("FormattedAddress"))
            End Get
        End Property

        ''' <summary>
        ''' CompanyName property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Company Name")>
        Overridable ReadOnly Property CompanyName() As String Implements IWebSegCommitteeMembersInfoView.CompanyName
            Get
                Return CStr(Getter("CompanyName"))
            End Get
        End Property

        ''' <summary>
        ''' JobTitle property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Job Title")>
        Overridable ReadOnly Property JobTitle() As String Implements IWebSegCommitteeMembersInfoView.JobTitle
            Get
                Return CStr(Getter("JobTitle"))
            End Get
        End Property

        ''' <summary>
        ''' SegmentRuleCode property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Segment Rule Code")>
        Overridable ReadOnly Property SegmentRuleCode() As String Implements IWebSegCommitteeMembersInfoView.SegmentRuleCode
            Get
                Return CStr(Getter("SegmentRuleCode"))
            End Get
        End Property

        ''' <summary>
        ''' SegmentQualifier1 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Segment Qualifier 1")>
        Overridable ReadOnly Property SegmentQualifier1() As String Implements IWebSegCommitteeMembersInfoView.SegmentQualifier1
            Get
                Return CStr(Getter("SegmentQualifier1"))
            End Get
        End Property

        ''' <summary>
        ''' SegmentQualifier2 property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Segment Qualifier 2")>
        Overridable ReadOnly Property SegmentQualifier2() As String Implements IWebSegCommitteeMembersInfoView.SegmentQualifier2
            Get
                Return CStr(Getter("SegmentQualifier2"))
            End Get
        End Property

        ''' <summary>
        ''' SegmentDescription property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Segment Description")>
        Overridable ReadOnly Property SegmentDescription() As String Implements IWebSegCommitteeMembersInfoView.SegmentDescription
            Get
                Return CStr(Getter("SegmentDescription"))
            End Get
        End Property

        ''' <summary>
        ''' CustomerId property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("CustomerId")>
        Overridable Property CustomerId() As String Implements IWebSegCommitteeMembersInfoView.CustomerId
            Get
                ' CustomerId is the only property in this class with a setter, so it is the one
                ' field a caller can change through this object.
                Return CStr(Getter("CustomerId"))
            End Get
            Set(ByVal Value As String)
                ' The write goes through the base Setter under the same key the getter reads, so a
                ' value set here is what the next read of CustomerId returns through the base
                ' class.
                Setter("CustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Rank property accessor
        ''' </summary>
        <System.ComponentModel.DescriptionAttribute("Rank")>
        Overridable ReadOnly Property Rank() As String Implements IWebSegCommitteeMembersInfoView.Rank
            Get
                ' Rank is typed String even though its name suggests a number, so sorting on it
                ' compares text, where "10" comes before "9".
                Return CStr(Getter("Rank"))
            End Get
        End Property

        ''' <summary>
        ''' return collection of property descriptors for this business object
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Visual Basic array bounds are upper indices, so Attributes(0) holds one element and
            ' Columns(35) holds 36, one per column name set below, indices 0 through 35.
            Dim Attributes(0) As System.Attribute
            Dim Columns(35) As String
            ' The order of these assignments is the order bound controls show columns in; a new
            ' property needs a new slot here and a larger array bound, or it falls into the
            ' alphabetical tail after the listed names.
            Columns(0) = "MasterCustomerId"
            Columns(1) = "SubCustomerId"
            Columns(2) = "OrganizationId"
            Columns(3) = "OrganizationUnitId"
            Columns(4) = "LabelName"
            Columns(5) = "SearchName"
            Columns(6) = "PrimaryPhone"
            Columns(7) = "PrimaryFax"
            Columns(8) = "PrimaryEmailAddress"
            Columns(9) = "AllowEmailFlag"
            Columns(10) = "PublishPrimaryEmailFlag"
            Columns(11) = "CommitteeMemberId"
            Columns(12) = "CommitteeMasterCustomer"
            Columns(13) = "CommitteeSubCustomer"
            Columns(14) = "PositionCode"
            Columns(15) = "BeginDate"
            Columns(16) = "EndDate"
            Columns(17) = "VotingStatusCode"
            Columns(18) = "PositionSubcode"
            Columns(19) = "Comments"
            Columns(20) = "Address1"
            Columns(21) = "Address2"
            Columns(22) = "Address3"
            Columns(23) = "Address4"
            Columns(24) = "City"
            Columns(25) = "State"
            Columns(26) = "PostalCode"
            Columns(27) = "FormattedAddress"
            Columns(28) = "CompanyName"
            Columns(29) = "JobTitle"
            Columns(30) = "SegmentRuleCode"
            Columns(31) = "SegmentQualifier1"
            Columns(32) = "SegmentQualifier2"
            Columns(33) = "SegmentDescription"
            Columns(34) = "CustomerId"
            Columns(35) = "Rank"
            ' Only properties marked Bindable(True) on the API type are returned, so a property
            ' without that attribute is left out even if its name is in Columns.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Shared Shadows hides the base class's PropertyDescriptors instead of overriding it,
            ' so which version runs depends on the type named at the call site. The descriptors
            ' come from the type App maps this interface to, filtered by Attributes;
            ' PropertyDescriptorCollection.Sort then places the named columns first in array
            ' order, with any remaining bindable properties sorted alphabetically after them, such
            ' as PositionCodeString if it were bindable.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IWebSegCommitteeMembersInfoView)), Attributes).Sort(Columns)
        End Function
    End Class

End Namespace
