' Represents one registrant of a fund-raising event as a business object with two kinds of state.
' Persisted columns are read and written through the base class's Getter and Setter by column-name
' string. Other values, such as address parts, Move* settings, donation totals and prize lists,
' live only in Friend fields of this instance. Related objects such as the customer, team, event
' detail and prize awards are fetched through Getter and cast to their interfaces. Each code-typed
' column has an ICode property plus a string twin whose setter resolves the string against the
' current code's list. The action methods throw NotImplementedException and must be supplied by an
' overriding class, while the shared PropertyDescriptors method orders the bindable descriptors by
' the persisted column names.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
    <Serializable(), _
    Description("Fund Raising Event Registrant")> _
    Partial Public Class FundRaisingEventRegistrant
        Inherits CALNENIX.API.Core.BusinessObject
        Implements IFundRaisingEventRegistrant
#Region " Private Members "
        ''' <summary>
        ''' Fields from here down are never passed to Getter or Setter, so their values stay on this
        ''' instance and do not appear among the column names listed in PropertyDescriptors. Being
        ''' Friend, they can be assigned directly by code in the same assembly. That is how the
        ''' read-only properties over them get any value other than the initializer, because those
        ''' properties expose no setter of their own.
        ''' </summary>
        Friend _IsTeamWalker As Boolean
        ''' <summary>
        ''' String fields start as String.Empty rather than Nothing, so a new registrant's City,
        ''' State, address lines and names read as an empty string until assigned. Boolean, Long and
        ''' Decimal fields start at False or 0.
        ''' </summary>
        Friend _City As String = String.Empty
        Friend _State As String = String.Empty
        Friend _PostalCode As String = String.Empty
        Friend _Address1 As String = String.Empty
        Friend _Address2 As String = String.Empty
        Friend _IndividualWalker As Boolean
        Friend _CompanyName As String = String.Empty
        Friend _TeamCaptainName As String = String.Empty
        Friend _PrimaryEmployerName As String = String.Empty
        Friend _EventName As String = String.Empty
        ''' <summary>
        ''' The code-list and collection fields (_AddressTypeCodeList, _MoveRegisteredAsList,
        ''' _MoveTeamCaptainList, the two prize-detail fields and _FndPrizeOptionList) have no
        ''' initializer and start as Nothing. Callers of the properties over them must handle
        ''' Nothing until the field is assigned.
        ''' </summary>
        Friend _AddressTypeCodeList As ICodeList
        Friend _AddressTypeCode As String = String.Empty
        Friend _IsActive As Boolean
        ''' <summary>
        ''' The Move* fields are separate from the persisted FundRaisingEventTeamId,
        ''' FundRaisingEventDetailId, TeamCaptainFlag and GoalAmount columns. Writing a Move*
        ''' property leaves those columns untouched.
        ''' </summary>
        Friend _MoveTeamID As Long
        Friend _IsAmountDistributedByTeam As Boolean
        Friend _CreditAmount As Decimal
        Friend _MoveFndEventDetailID As Long
        Friend _MoveRegisteredAsList As ICodeList
        Friend _MoveRegisteredAs As String = String.Empty
        Friend _MoveTeamCaptainFlag As Boolean
        Friend _MoveTeamNumOfWalkers As Long
        Friend _MoveTeamNumOfCaptains As Long
        Friend _MoveTeamCaptainList As IFundRaisingEventRegistrants
        Friend _LeadName As String = String.Empty
        Friend _MoveWalkerGoalAmount As Decimal
        Friend _MoveCaptainID As Long
        Friend _SelectRegistrant As Boolean
        Friend _QualifiedPrizeDetails As IFundRaisingEventPrizes
        Friend _NonQualifiedPrizeDetails As IFundRaisingEventPrizes
        ''' <summary>
        ''' The donation totals here, plus _GoalPercentage, _NetReceivable and
        ''' _TotalOfflineDonationsRec, are plain stored values with no arithmetic linking them. For
        ''' example, assigning 200 to _AmountReceived and 50 to _MatchingGiftsReceived does not make
        ''' _TotalReceived 250; it keeps whatever was last written to it.
        ''' </summary>
        Friend _AmountReceived As Decimal
        Friend _MatchingGiftsReceived As Decimal
        Friend _TotalReceived As Decimal
        Friend _MoneyOutStanding As Decimal
        Friend _MatchingGiftsOutstanding As Decimal
        Friend _RegistrantCaptainName As String = String.Empty
        Friend _GoalPercentage As Decimal
        Friend _NetReceivable As Decimal
        Friend _FndPrizeOptionList As ICodeList
        Friend _TotalOfflineDonationsRec As Decimal
#End Region
#Region " Constructors and Initializers "
        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching BusinessObject constructor,
        ''' so the Friend fields always start at their declared initializers whichever constructor
        ''' is used.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hands the owning collection to the base; no row data is supplied on this path.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Even when a DataRow is supplied, this constructor copies nothing from it into the Friend
        ''' fields, so City, the Move* values and the donation totals keep their initial values.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from an ISchema alone; as with the other constructors, the Friend
        ''' fields keep their initializers.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor for the Serializable class; it passes info and context
        ''' straight to the base and reads nothing into the Friend fields itself.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region
#Region " Container Type "
        ''' <summary>
        ''' Tells the base class which collection type holds registrants.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get
                ' The collection type is named by its full CALNENIX.API.Generated path, so a
                ' rename or namespace move of FundRaisingEventRegistrants must be mirrored here.
                Return GetType(CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventRegistrants)
            End Get

        End Property
#End Region
#Region " Properties "
        ''' <summary>
        ''' Column-backed properties convert Getter's Object result with CLng, CStr, CInt, CBool,
        ''' CDate or CDec. In VB these turn Nothing into 0, Nothing, False or the minimum Date, and
        ''' they raise InvalidCastException for DBNull or any value of an unconvertible type.
        ''' </summary>
        Public Overridable Property FundRaisingEventRegistrantId() As Long Implements IFundRaisingEventRegistrant.FundRaisingEventRegistrantId
            Get
                Return CLng(Getter("FundRaisingEventRegistrantId"))
            End Get
            Set(ByVal Value As Long)
                ' Setter is keyed by the same literal string as Getter. A misspelt name still
                ' compiles, so the getter and setter strings must be kept identical to each other
                ' and to the entry in PropertyDescriptors.
                Setter("FundRaisingEventRegistrantId", Value)
            End Set
        End Property

        Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventRegistrant.FundRaisingEventDetailId
            Get
                Return CLng(Getter("FundRaisingEventDetailId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' MasterCustomerId is a String and SubCustomerId an Integer; the same String/Integer pair
        ''' is the parameter shape of CreateEmployerRelationship and AddLinkedRegistrations below.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements IFundRaisingEventRegistrant.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingEventRegistrant.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the persisted team column; MoveTeamId further down is an unrelated in-memory
        ''' value and does not change it.
        ''' </summary>
        Public Overridable Property FundRaisingEventTeamId() As Long Implements IFundRaisingEventRegistrant.FundRaisingEventTeamId
            Get
                Return CLng(Getter("FundRaisingEventTeamId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventTeamId", Value)
            End Set
        End Property

        Public Overridable Property TeamCaptainFlag() As Boolean Implements IFundRaisingEventRegistrant.TeamCaptainFlag
            Get
                Return CBool(Getter("TeamCaptainFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("TeamCaptainFlag", Value)
            End Set
        End Property

        Public Overridable Property TeamLeadFlag() As Boolean Implements IFundRaisingEventRegistrant.TeamLeadFlag
            Get
                Return CBool(Getter("TeamLeadFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("TeamLeadFlag", Value)
            End Set
        End Property

        Public Overridable Property QualifiedFlag() As Boolean Implements IFundRaisingEventRegistrant.QualifiedFlag
            Get
                Return CBool(Getter("QualifiedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("QualifiedFlag", Value)
            End Set
        End Property

        Public Overridable Property WaiverFlag() As Boolean Implements IFundRaisingEventRegistrant.WaiverFlag
            Get
                Return CBool(Getter("WaiverFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WaiverFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' If the stored value is Nothing, CDate yields the minimum Date (midnight, 1 January year
        ''' 1) rather than failing, so callers cannot tell a missing waiver date from that value.
        ''' </summary>
        Public Overridable Property WaiverDate() As Date Implements IFundRaisingEventRegistrant.WaiverDate
            Get
                Return CDate(Getter("WaiverDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("WaiverDate", Value)
            End Set
        End Property

        Public Overridable Property CheckedInFlag() As Boolean Implements IFundRaisingEventRegistrant.CheckedInFlag
            Get
                Return CBool(Getter("CheckedInFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CheckedInFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' BidNumber is a separate column from PrimaryBidNumberFlag and BidNumberControlCode;
        ''' setting one does not touch the others.
        ''' </summary>
        Public Overridable Property BidNumber() As Long Implements IFundRaisingEventRegistrant.BidNumber
            Get
                Return CLng(Getter("BidNumber"))
            End Get
            Set(ByVal Value As Long)
                Setter("BidNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Audit and concurrency columns have getters only, so this class never writes AddedBy,
        ''' AddedOn, ChangedBy, ChangedOn or ConcurrencyId; their values come only from what the
        ''' base holds for those names.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventRegistrant.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventRegistrant.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventRegistrant.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventRegistrant.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventRegistrant.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Related-object properties cast Getter's result with CType, so Nothing comes back as
        ''' Nothing and an object not implementing the interface raises InvalidCastException. None
        ''' of these names appear in the PropertyDescriptors list.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerDemographics() As ICustomerDemographics Implements IFundRaisingEventRegistrant.CustomerDemographics
            Get
                Return CType(Getter("CustomerDemographics"), ICustomerDemographics)
            End Get
        End Property

        ''' <summary>
        ''' Field-backed property: the setter writes only _IsTeamWalker and does not go through
        ''' Setter, unlike the column-backed properties above.
        ''' </summary>
        Public Overridable Property IsTeamWalker() As Boolean Implements IFundRaisingEventRegistrant.IsTeamWalker
            Get
                Return _IsTeamWalker
            End Get
            Set(ByVal Value As Boolean)
                _IsTeamWalker = Value
            End Set
        End Property

        ''' <summary>
        ''' City, State, PostalCode, Address1 and Address2 are separate plain fields, with no
        ''' formatting or validation applied on set.
        ''' </summary>
        Public Overridable Property City() As String Implements IFundRaisingEventRegistrant.City
            Get
                Return _City
            End Get
            Set(ByVal Value As String)
                _City = Value
            End Set
        End Property

        Public Overridable Property State() As String Implements IFundRaisingEventRegistrant.State
            Get
                Return _State
            End Get
            Set(ByVal Value As String)
                _State = Value
            End Set
        End Property

        Public Overridable Property PostalCode() As String Implements IFundRaisingEventRegistrant.PostalCode
            Get
                Return _PostalCode
            End Get
            Set(ByVal Value As String)
                _PostalCode = Value
            End Set
        End Property

        Public Overridable Property Address1() As String Implements IFundRaisingEventRegistrant.Address1
            Get
                Return _Address1
            End Get
            Set(ByVal Value As String)
                _Address1 = Value
            End Set
        End Property

        Public Overridable Property Address2() As String Implements IFundRaisingEventRegistrant.Address2
            Get
                Return _Address2
            End Get
            Set(ByVal Value As String)
                _Address2 = Value
            End Set
        End Property

        Public Overridable Property IndividualWalker() As Boolean Implements IFundRaisingEventRegistrant.IndividualWalker
            Get
                Return _IndividualWalker
            End Get
            Set(ByVal Value As Boolean)
                _IndividualWalker = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only team object fetched from the base, distinct from the persisted
        ''' FundRaisingEventTeamId number.
        ''' </summary>
        Public Overridable ReadOnly Property FundEventWalkTeam() As IFundRaisingEventTeam Implements IFundRaisingEventRegistrant.FundEventWalkTeam
            Get
                Return CType(Getter("FundEventWalkTeam"), IFundRaisingEventTeam)
            End Get
        End Property

        Public Overridable Property CompanyName() As String Implements IFundRaisingEventRegistrant.CompanyName
            Get
                Return _CompanyName
            End Get
            Set(ByVal Value As String)
                _CompanyName = Value
            End Set
        End Property

        Public Overridable Property TeamCaptainName() As String Implements IFundRaisingEventRegistrant.TeamCaptainName
            Get
                Return _TeamCaptainName
            End Get
            Set(ByVal Value As String)
                _TeamCaptainName = Value
            End Set
        End Property

        ''' <summary>
        ''' Persisted code column held as an ICode; RegisteredAsCodeString below is the string view
        ''' of the same column.
        ''' </summary>
        Public Overridable Property RegisteredAsCode() As ICode Implements IFundRaisingEventRegistrant.RegisteredAsCode
            Get
                Return CType(Getter("RegisteredAsCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RegisteredAsCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter asks Getter for the same column with True as the second argument, rather than
        ''' converting the ICode object itself. Unlike the ICode property, this one is not
        ''' Overridable.
        ''' </summary>
        Public Property RegisteredAsCodeString() As String Implements IFundRaisingEventRegistrant.RegisteredAsCodeString
            Get
                Return CStr(Getter("RegisteredAsCode", True))
            End Get
            Set(ByVal Value As String)
                ' The setter reads the current RegisteredAsCode, looks Value up in that code's
                ' List and converts the entry with ToCodeObject. It then assigns the result
                ' through the ICode property, so an override of RegisteredAsCode also runs. If the
                ' current code is Nothing, reading .List raises NullReferenceException, so the
                ' ICode value must exist before a string is assigned.
                RegisteredAsCode = RegisteredAsCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property TeamCaptainRegistrantId() As Long Implements IFundRaisingEventRegistrant.TeamCaptainRegistrantId
            Get
                Return CLng(Getter("TeamCaptainRegistrantId"))
            End Get
            Set(ByVal Value As Long)
                Setter("TeamCaptainRegistrantId", Value)
            End Set
        End Property

        Public Overridable Property ShirtSizeCode() As ICode Implements IFundRaisingEventRegistrant.ShirtSizeCode
            Get
                Return CType(Getter("ShirtSizeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ShirtSizeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view of ShirtSizeCode, fetched with Getter's True form of the column.
        ''' </summary>
        Public Property ShirtSizeCodeString() As String Implements IFundRaisingEventRegistrant.ShirtSizeCodeString
            Get
                Return CStr(Getter("ShirtSizeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Same resolution as RegisteredAsCodeString: the current ShirtSizeCode must be
                ' non-Nothing because its List is used to turn Value into a code object.
                ShirtSizeCode = ShirtSizeCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The customer record for this registrant, fetched as an ICustomer and cast with CType.
        ''' </summary>
        Public Overridable ReadOnly Property RegistrantCustomerInfo() As ICustomer Implements IFundRaisingEventRegistrant.RegistrantCustomerInfo
            Get
                Return CType(Getter("RegistrantCustomerInfo"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property PrizeAwards() As IFundRaisingEventPrizeAwards Implements IFundRaisingEventRegistrant.PrizeAwards
            Get
                Return CType(Getter("PrizeAwards"), IFundRaisingEventPrizeAwards)
            End Get
        End Property

        Public Overridable Property PrimaryEmployerName() As String Implements IFundRaisingEventRegistrant.PrimaryEmployerName
            Get
                Return _PrimaryEmployerName
            End Get
            Set(ByVal Value As String)
                _PrimaryEmployerName = Value
            End Set
        End Property

        ''' <summary>
        ''' The captain as a full registrant object from the base, distinct from the persisted
        ''' TeamCaptainRegistrantId number and the TeamCaptainName and RegistrantCaptainName
        ''' strings.
        ''' </summary>
        Public Overridable ReadOnly Property RegistrantTeamCaptain() As IFundRaisingEventRegistrant Implements IFundRaisingEventRegistrant.RegistrantTeamCaptain
            Get
                Return CType(Getter("RegistrantTeamCaptain"), IFundRaisingEventRegistrant)
            End Get
        End Property

        ''' <summary>
        ''' Read-only over a Friend field, so it stays String.Empty unless assembly code assigns
        ''' _EventName; it does not read FundEventDetail.
        ''' </summary>
        Public Overridable ReadOnly Property EventName() As String Implements IFundRaisingEventRegistrant.EventName
            Get
                Return _EventName
            End Get
        End Property

        ''' <summary>
        ''' Event detail object fetched from the base, separate from the numeric
        ''' FundRaisingEventDetailId column and from MoveFndEventDetailID.
        ''' </summary>
        Public Overridable ReadOnly Property FundEventDetail() As IFundRaisingEventDetail Implements IFundRaisingEventRegistrant.FundEventDetail
            Get
                Return CType(Getter("FundEventDetail"), IFundRaisingEventDetail)
            End Get
        End Property

        ''' <summary>
        ''' Persisted goal; GoalPercentage is not derived from it. For example, GoalAmount 500 with
        ''' TotalReceived 250 leaves GoalPercentage at whatever was assigned to _GoalPercentage, not
        ''' 50.
        ''' </summary>
        Public Overridable Property GoalAmount() As Decimal Implements IFundRaisingEventRegistrant.GoalAmount
            Get
                Return CDec(Getter("GoalAmount"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("GoalAmount", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property EventTeamLinkInfo() As IFundRaisingEventTeamLink Implements IFundRaisingEventRegistrant.EventTeamLinkInfo
            Get
                Return CType(Getter("EventTeamLinkInfo"), IFundRaisingEventTeamLink)
            End Get
        End Property

        Public Overridable Property RegistrationDate() As Date Implements IFundRaisingEventRegistrant.RegistrationDate
            Get
                Return CDate(Getter("RegistrationDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("RegistrationDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the field as stored, Nothing until assigned; AddressTypeCode is not checked
        ''' against it.
        ''' </summary>
        Public Overridable ReadOnly Property AddressTypeCodeList() As ICodeList Implements IFundRaisingEventRegistrant.AddressTypeCodeList
            Get
                Return _AddressTypeCodeList
            End Get
        End Property

        ''' <summary>
        ''' Unlike the *CodeString properties, this setter stores any string as given, without
        ''' resolving it against AddressTypeCodeList.
        ''' </summary>
        Public Overridable Property AddressTypeCode() As String Implements IFundRaisingEventRegistrant.AddressTypeCode
            Get
                Return _AddressTypeCode
            End Get
            Set(ByVal Value As String)
                _AddressTypeCode = Value
            End Set
        End Property

        ''' <summary>
        ''' Persisted status code; RegistrantStatusCodeString below resolves strings against this
        ''' code's list.
        ''' </summary>
        Public Overridable Property RegistrantStatusCode() As ICode Implements IFundRaisingEventRegistrant.RegistrantStatusCode
            Get
                Return CType(Getter("RegistrantStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RegistrantStatusCode", Value)
            End Set
        End Property

        Public Property RegistrantStatusCodeString() As String Implements IFundRaisingEventRegistrant.RegistrantStatusCodeString
            Get
                Return CStr(Getter("RegistrantStatusCode", True))
            End Get
            Set(ByVal Value As String)
                ' The current RegistrantStatusCode must be non-Nothing, because its List is used
                ' to resolve Value; otherwise a NullReferenceException is raised.
                RegistrantStatusCode = RegistrantStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Read-only flag over _IsActive; it is not computed from RegistrantStatusCode.
        ''' </summary>
        Public Overridable ReadOnly Property IsActive() As Boolean Implements IFundRaisingEventRegistrant.IsActive
            Get
                Return _IsActive
            End Get
        End Property

        ''' <summary>
        ''' Persisted column, unlike the Move* values that follow.
        ''' </summary>
        Public Overridable Property TransferToRegistrantID() As Long Implements IFundRaisingEventRegistrant.TransferToRegistrantID
            Get
                Return CLng(Getter("TransferToRegistrantID"))
            End Get
            Set(ByVal Value As Long)
                Setter("TransferToRegistrantID", Value)
            End Set
        End Property

        ''' <summary>
        ''' The property name spells Id while the field spells ID; the setter writes only the field
        ''' and never calls Setter.
        ''' </summary>
        Public Overridable Property MoveTeamId() As Long Implements IFundRaisingEventRegistrant.MoveTeamId
            Get
                Return _MoveTeamID
            End Get
            Set(ByVal Value As Long)
                _MoveTeamID = Value
            End Set
        End Property

        Public Overridable Property IsAmountDistributedByTeam() As Boolean Implements IFundRaisingEventRegistrant.IsAmountDistributedByTeam
            Get
                Return _IsAmountDistributedByTeam
            End Get
            Set(ByVal Value As Boolean)
                _IsAmountDistributedByTeam = Value
            End Set
        End Property

        Public Overridable Property CreditAmount() As Decimal Implements IFundRaisingEventRegistrant.CreditAmount
            Get
                Return _CreditAmount
            End Get
            Set(ByVal Value As Decimal)
                _CreditAmount = Value
            End Set
        End Property

        Public Overridable Property MoveFndEventDetailID() As Long Implements IFundRaisingEventRegistrant.MoveFndEventDetailID
            Get
                Return _MoveFndEventDetailID
            End Get
            Set(ByVal Value As Long)
                _MoveFndEventDetailID = Value
            End Set
        End Property

        Public Overridable ReadOnly Property MoveRegisteredAsList() As ICodeList Implements IFundRaisingEventRegistrant.MoveRegisteredAsList
            Get
                Return _MoveRegisteredAsList
            End Get
        End Property

        ''' <summary>
        ''' Stored as a plain string; it is not validated against MoveRegisteredAsList and does not
        ''' change RegisteredAsCode.
        ''' </summary>
        Public Overridable Property MoveRegisteredAs() As String Implements IFundRaisingEventRegistrant.MoveRegisteredAs
            Get
                Return _MoveRegisteredAs
            End Get
            Set(ByVal Value As String)
                _MoveRegisteredAs = Value
            End Set
        End Property

        Public Overridable Property MoveTeamCaptainFlag() As Boolean Implements IFundRaisingEventRegistrant.MoveTeamCaptainFlag
            Get
                Return _MoveTeamCaptainFlag
            End Get
            Set(ByVal Value As Boolean)
                _MoveTeamCaptainFlag = Value
            End Set
        End Property

        ''' <summary>
        ''' Walker and captain counts are stored values; they are not counted from
        ''' MoveTeamCaptainList.
        ''' </summary>
        Public Overridable Property MoveTeamNumOfWalkers() As Long Implements IFundRaisingEventRegistrant.MoveTeamNumOfWalkers
            Get
                Return _MoveTeamNumOfWalkers
            End Get
            Set(ByVal Value As Long)
                _MoveTeamNumOfWalkers = Value
            End Set
        End Property

        Public Overridable Property MoveTeamNumOfCaptains() As Long Implements IFundRaisingEventRegistrant.MoveTeamNumOfCaptains
            Get
                Return _MoveTeamNumOfCaptains
            End Get
            Set(ByVal Value As Long)
                _MoveTeamNumOfCaptains = Value
            End Set
        End Property

        ''' <summary>
        ''' Stores the collection reference passed in, including Nothing.
        ''' </summary>
        Public Overridable Property MoveTeamCaptainList() As IFundRaisingEventRegistrants Implements IFundRaisingEventRegistrant.MoveTeamCaptainList
            Get
                Return _MoveTeamCaptainList
            End Get
            Set(ByVal Value As IFundRaisingEventRegistrants)
                _MoveTeamCaptainList = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only over _LeadName, so it is String.Empty unless assembly code sets the field.
        ''' </summary>
        Public Overridable ReadOnly Property LeadName() As String Implements IFundRaisingEventRegistrant.LeadName
            Get
                Return _LeadName
            End Get
        End Property

        Public Overridable Property MoveWalkerGoalAmount() As Decimal Implements IFundRaisingEventRegistrant.MoveWalkerGoalAmount
            Get
                Return _MoveWalkerGoalAmount
            End Get
            Set(ByVal Value As Decimal)
                _MoveWalkerGoalAmount = Value
            End Set
        End Property

        Public Overridable Property MoveCaptainID() As Long Implements IFundRaisingEventRegistrant.MoveCaptainID
            Get
                Return _MoveCaptainID
            End Get
            Set(ByVal Value As Long)
                _MoveCaptainID = Value
            End Set
        End Property

        ''' <summary>
        ''' In-memory selection flag, not persisted through Setter.
        ''' </summary>
        Public Overridable Property SelectRegistrant() As Boolean Implements IFundRaisingEventRegistrant.SelectRegistrant
            Get
                Return _SelectRegistrant
            End Get
            Set(ByVal Value As Boolean)
                _SelectRegistrant = Value
            End Set
        End Property

        ''' <summary>
        ''' Transaction view list fetched from the base; the AmountReceived and TotalReceived
        ''' figures below are not computed from it.
        ''' </summary>
        Public Overridable ReadOnly Property WalkerTransactions() As IFundRaisingWalkerTransactionsViewList Implements IFundRaisingEventRegistrant.WalkerTransactions
            Get
                Return CType(Getter("WalkerTransactions"), IFundRaisingWalkerTransactionsViewList)
            End Get
        End Property

        ''' <summary>
        ''' Both prize-detail properties return their fields as stored, Nothing until assigned, and
        ''' are independent of the persisted PrizeAwards collection.
        ''' </summary>
        Public Overridable ReadOnly Property QualifiedPrizeDetails() As IFundRaisingEventPrizes Implements IFundRaisingEventRegistrant.QualifiedPrizeDetails
            Get
                Return _QualifiedPrizeDetails
            End Get
        End Property

        Public Overridable ReadOnly Property NonQualifiedPrizeDetails() As IFundRaisingEventPrizes Implements IFundRaisingEventRegistrant.NonQualifiedPrizeDetails
            Get
                Return _NonQualifiedPrizeDetails
            End Get
        End Property

        ''' <summary>
        ''' The company and display-consent flags are separate persisted Boolean columns, each read
        ''' with CBool.
        ''' </summary>
        Public Overridable Property CompanyMatchingGiftFlag() As Boolean Implements IFundRaisingEventRegistrant.CompanyMatchingGiftFlag
            Get
                Return CBool(Getter("CompanyMatchingGiftFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CompanyMatchingGiftFlag", Value)
            End Set
        End Property

        Public Overridable Property CompanySponsorshipInterestFlag() As Boolean Implements IFundRaisingEventRegistrant.CompanySponsorshipInterestFlag
            Get
                Return CBool(Getter("CompanySponsorshipInterestFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CompanySponsorshipInterestFlag", Value)
            End Set
        End Property

        Public Overridable Property DisplayNameConsentFlag() As Boolean Implements IFundRaisingEventRegistrant.DisplayNameConsentFlag
            Get
                Return CBool(Getter("DisplayNameConsentFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("DisplayNameConsentFlag", Value)
            End Set
        End Property

        Public Overridable Property DisplayDonationsOnlineFlag() As Boolean Implements IFundRaisingEventRegistrant.DisplayDonationsOnlineFlag
            Get
                Return CBool(Getter("DisplayDonationsOnlineFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("DisplayDonationsOnlineFlag", Value)
            End Set
        End Property

        Public Overridable Property DisplayDonationAmountsFlag() As Boolean Implements IFundRaisingEventRegistrant.DisplayDonationAmountsFlag
            Get
                Return CBool(Getter("DisplayDonationAmountsFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("DisplayDonationAmountsFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Donation figures from here to NetReceivable, and TotalOfflineDonationsRec further down,
        ''' are read-only views of Friend fields, so assigning one never updates another.
        ''' </summary>
        Public Overridable ReadOnly Property AmountReceived() As Decimal Implements IFundRaisingEventRegistrant.AmountReceived
            Get
                Return _AmountReceived
            End Get
        End Property

        Public Overridable ReadOnly Property MatchingGiftsReceived() As Decimal Implements IFundRaisingEventRegistrant.MatchingGiftsReceived
            Get
                Return _MatchingGiftsReceived
            End Get
        End Property

        Public Overridable ReadOnly Property TotalReceived() As Decimal Implements IFundRaisingEventRegistrant.TotalReceived
            Get
                Return _TotalReceived
            End Get
        End Property

        Public Overridable ReadOnly Property MoneyOutStanding() As Decimal Implements IFundRaisingEventRegistrant.MoneyOutStanding
            Get
                Return _MoneyOutStanding
            End Get
        End Property

        Public Overridable ReadOnly Property MatchingGiftsOutstanding() As Decimal Implements IFundRaisingEventRegistrant.MatchingGiftsOutstanding
            Get
                Return _MatchingGiftsOutstanding
            End Get
        End Property

        Public Overridable ReadOnly Property RegistrantCaptainName() As String Implements IFundRaisingEventRegistrant.RegistrantCaptainName
            Get
                Return _RegistrantCaptainName
            End Get
        End Property

        ''' <summary>
        ''' Returned as stored; no division by GoalAmount happens here.
        ''' </summary>
        Public Overridable ReadOnly Property GoalPercentage() As Decimal Implements IFundRaisingEventRegistrant.GoalPercentage
            Get
                Return _GoalPercentage
            End Get
        End Property

        Public Overridable ReadOnly Property NetReceivable() As Decimal Implements IFundRaisingEventRegistrant.NetReceivable
            Get
                Return _NetReceivable
            End Get
        End Property

        ''' <summary>
        ''' Product map collection fetched from the base and cast to its interface.
        ''' </summary>
        Public Overridable ReadOnly Property ProductMapList() As IFundRaisingEventProductMaps Implements IFundRaisingEventRegistrant.ProductMapList
            Get
                Return CType(Getter("ProductMapList"), IFundRaisingEventProductMaps)
            End Get
        End Property

        ''' <summary>
        ''' Read-only code list, Nothing until _FndPrizeOptionList is assigned.
        ''' </summary>
        Public Overridable ReadOnly Property FndPrizeOptionList() As ICodeList Implements IFundRaisingEventRegistrant.FndPrizeOptionList
            Get
                Return _FndPrizeOptionList
            End Get
        End Property

        Public Overridable ReadOnly Property TotalOfflineDonationsRec() As Decimal Implements IFundRaisingEventRegistrant.TotalOfflineDonationsRec
            Get
                Return _TotalOfflineDonationsRec
            End Get
        End Property

        ''' <summary>
        ''' The remaining flags are persisted columns listed in PropertyDescriptors; each one falls
        ''' back to False only when Getter returns Nothing.
        ''' </summary>
        Public Overridable Property PrimaryBidNumberFlag() As Boolean Implements IFundRaisingEventRegistrant.PrimaryBidNumberFlag
            Get
                Return CBool(Getter("PrimaryBidNumberFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("PrimaryBidNumberFlag", Value)
            End Set
        End Property

        Public Overridable Property AvailableToWebFlag() As Boolean Implements IFundRaisingEventRegistrant.AvailableToWebFlag
            Get
                Return CBool(Getter("AvailableToWebFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AvailableToWebFlag", Value)
            End Set
        End Property

        Public Overridable Property HeadOfHouseholdFlag() As Boolean Implements IFundRaisingEventRegistrant.HeadOfHouseholdFlag
            Get
                Return CBool(Getter("HeadOfHouseholdFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("HeadOfHouseholdFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Relationship view list fetched from the base; AddLinkedRegistrations and
        ''' RemoveLinkedRegistration do not maintain it here because they only throw.
        ''' </summary>
        Public Overridable ReadOnly Property FundEventRelationships() As IFundRaisingEventRelationshipViewList Implements IFundRaisingEventRegistrant.FundEventRelationships
            Get
                Return CType(Getter("FundEventRelationships"), IFundRaisingEventRelationshipViewList)
            End Get
        End Property

        ''' <summary>
        ''' Stored as a plain string column; no URL format check is made on set.
        ''' </summary>
        Public Overridable Property RegistrantURL() As String Implements IFundRaisingEventRegistrant.RegistrantURL
            Get
                Return CStr(Getter("RegistrantURL"))
            End Get
            Set(ByVal Value As String)
                Setter("RegistrantURL", Value)
            End Set
        End Property

        ''' <summary>
        ''' Detail collection fetched from the base and cast to its interface.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingEventRegistrantDetails() As IFundRaisingEventRegistrantDetails Implements IFundRaisingEventRegistrant.FundRaisingEventRegistrantDetails
            Get
                Return CType(Getter("FundRaisingEventRegistrantDetails"), IFundRaisingEventRegistrantDetails)
            End Get
        End Property

        ''' <summary>
        ''' Persisted name column, independent of the Friend name fields such as TeamCaptainName and
        ''' LeadName.
        ''' </summary>
        Public Overridable Property RegistrantName() As String Implements IFundRaisingEventRegistrant.RegistrantName
            Get
                Return CStr(Getter("RegistrantName"))
            End Get
            Set(ByVal Value As String)
                Setter("RegistrantName", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrganizationId and OrganizationUnitId are separate string columns with no check linking
        ''' one to the other.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IFundRaisingEventRegistrant.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingEventRegistrant.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' RegisteredAsFormal and RegisteredAsInformal are free-text columns separate from
        ''' RegisteredAsCode, so changing the code does not update them.
        ''' </summary>
        Public Overridable Property RegisteredAsFormal() As String Implements IFundRaisingEventRegistrant.RegisteredAsFormal
            Get
                Return CStr(Getter("RegisteredAsFormal"))
            End Get
            Set(ByVal Value As String)
                Setter("RegisteredAsFormal", Value)
            End Set
        End Property

        Public Overridable Property RegisteredAsInformal() As String Implements IFundRaisingEventRegistrant.RegisteredAsInformal
            Get
                Return CStr(Getter("RegisteredAsInformal"))
            End Get
            Set(ByVal Value As String)
                Setter("RegisteredAsInformal", Value)
            End Set
        End Property

        ''' <summary>
        ''' Last code column; its string twin below follows the same List lookup pattern.
        ''' </summary>
        Public Overridable Property BidNumberControlCode() As ICode Implements IFundRaisingEventRegistrant.BidNumberControlCode
            Get
                Return CType(Getter("BidNumberControlCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("BidNumberControlCode", Value)
            End Set
        End Property

        Public Property BidNumberControlCodeString() As String Implements IFundRaisingEventRegistrant.BidNumberControlCodeString
            Get
                Return CStr(Getter("BidNumberControlCode", True))
            End Get
            Set(ByVal Value As String)
                ' BidNumberControlCode must already hold a code, because its List resolves Value;
                ' a Nothing code raises NullReferenceException here.
                BidNumberControlCode = BidNumberControlCode.List(Value).ToCodeObject()
            End Set
        End Property
#End Region
#Region " Cached Properties, Methods and Properties "
        ''' <summary>
        ''' Every operation in this region throws NotImplementedException at once, with no side
        ''' effects. Each is Overridable, so a derived class must supply the behaviour, and calling
        ''' these through IFundRaisingEventRegistrant on a plain instance of this class fails.
        ''' </summary>
        Public Overridable Function CreateEmployerRelationship(ByVal EmployerMasterCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean Implements IFundRaisingEventRegistrant.CreateEmployerRelationship
            Throw New NotImplementedException(" CreateEmployerRelationship is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Throws without reading TeamID or touching FundRaisingEventTeamId.
        ''' </summary>
        Public Overridable Function AssignTeamToEvent(ByVal TeamID As Long) As Boolean Implements IFundRaisingEventRegistrant.AssignTeamToEvent
            Throw New NotImplementedException(" AssignTeamToEvent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Throws without using the String/Integer customer pair it receives.
        ''' </summary>
        Public Overridable Sub AddLinkedRegistrations(ByVal LinkedRegistrantMasterCustomerID As String, ByVal LinkedRegistrantSubCustomerID As Integer) Implements IFundRaisingEventRegistrant.AddLinkedRegistrations
            Throw New NotImplementedException(" AddLinkedRegistrations is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Throws without reading the Registrant argument.
        ''' </summary>
        Public Overridable Sub RemoveLinkedRegistration(ByVal Registrant As IFundRaisingEventRegistrant) Implements IFundRaisingEventRegistrant.RemoveLinkedRegistration
            Throw New NotImplementedException(" RemoveLinkedRegistration is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Throws, so no Boolean result is ever returned from this class.
        ''' </summary>
        Public Overridable Function DeleteWalker() As Boolean Implements IFundRaisingEventRegistrant.DeleteWalker
            Throw New NotImplementedException(" DeleteWalker is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Declared to return a String, but here it only throws before any move value is read.
        ''' </summary>
        Public Overridable Function ValidateBeforeMove() As String Implements IFundRaisingEventRegistrant.ValidateBeforeMove
            Throw New NotImplementedException(" ValidateBeforeMove is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Throws before reading any of its twenty parameters, so none of them is checked or used
        ''' in this class.
        ''' </summary>
        Public Overridable Function CreateReceipt(ByVal strDonorMasterCustomerId As String, ByVal lngDonorSubCustomerid As Long, ByVal StrRevenueType As String, ByVal strReceiptTypeCode As String, ByVal strPaymentType As String, _
       ByVal strDonorParty As String, ByVal dblTransactionAmount As Decimal, ByVal bolNationalRevenue As Boolean, ByVal bolDepositatNational As Boolean, _
       ByVal strCCReference As String, ByVal strCCName As String, ByVal dtCCExpirationDate As Date, _
       ByVal strCvv2Number As String, ByVal StrCCIssuerNumber As Integer, ByVal StrCCStartDate As Date, _
       ByVal strReceiptNote As String, ByVal strOrderNote As String, ByVal dblPledgeAmount As Decimal, _
       ByVal boolCreatePaymentSchedule As Boolean, ByVal boolNoDonorInfo As Boolean) As Boolean Implements IFundRaisingEventRegistrant.CreateReceipt
            Throw New NotImplementedException(" CreateReceipt is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region
    End Class


    Partial Public Class FundRaisingEventRegistrant
        Inherits CALNENIX.API.Core.BusinessObject

#Region " Property Descriptors "
        ''' <summary>
        ''' Shared, so it needs no instance; it returns the bindable property descriptors with the
        ''' persisted column names first, in the order given below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim Props As String()
            ' New Attribute(0) declares an upper bound of 0, so the array has exactly one slot,
            ' which is filled below.
            Dim Attr As Attribute() = New Attribute(0) {}

            ' This list holds 39 names, all of them Getter/Setter column properties.
            ' Related-object properties such as CustomerDemographics and the field-backed
            ' properties such as City are not in it, so a newly added persisted column must be
            ' appended here to get a fixed position.
            Props = New String() {"FundRaisingEventRegistrantId", "FundRaisingEventDetailId", "MasterCustomerId", "SubCustomerId", "FundRaisingEventTeamId", "TeamCaptainFlag", "TeamLeadFlag", "QualifiedFlag", "WaiverFlag", "WaiverDate", "CheckedInFlag", "BidNumber", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "RegisteredAsCode", "TeamCaptainRegistrantId", "ShirtSizeCode", "GoalAmount", "RegistrationDate", "RegistrantStatusCode", "TransferToRegistrantID", "CompanyMatchingGiftFlag", "CompanySponsorshipInterestFlag", "DisplayNameConsentFlag", "DisplayDonationsOnlineFlag", "DisplayDonationAmountsFlag", "PrimaryBidNumberFlag", "AvailableToWebFlag", "HeadOfHouseholdFlag", "RegistrantURL", "RegistrantName", "OrganizationId", "OrganizationUnitId", "RegisteredAsFormal", "RegisteredAsInformal", "BidNumberControlCode"}
            ' Bindable(True) is the single attribute passed as the filter to GetProperties.
            Attr(0) = New BindableAttribute(True)
            ' PropertyDescriptorCollection.Sort returns a new collection: descriptors named in
            ' Props come first in that order, and any others follow in the default alphabetical
            ' order. Names in Props with no matching descriptor are simply skipped.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IFundRaisingEventRegistrant)), Attr).Sort(Props)

        End Function
#End Region

    End Class

End Namespace
