' Represents one assignment of a fundraising prospect to a solicitor and team, as a business
' object whose stored columns are read and written by name through the inherited Getter and
' Setter, with each raw value converted to its typed property. Both the prospect and the solicitor
' are identified by a pair of a master customer string and a sub-customer integer, and linked
' objects such as the customers, team, goals, appeal, campaign and fund are fetched through the
' same Getter by name. Prospect total giving, the two last-first names and the reassigned
' solicitor pair are instead kept in Friend fields, which other code in the assembly can fill
' directly. The shared PropertyDescriptors function gives data binding a fixed column order, and
' the three prospect-reassignment methods throw in this class.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared

Namespace FundRaisingInfo

    ''' <summary>
    ''' Marked Serializable and paired with the SerializationInfo constructor below, so instances
    ''' can be serialized and rebuilt; every constructor only forwards its arguments to
    ''' BusinessObject.
    ''' </summary>
    <Serializable()> _
    <Description("Fundraising Prospect Solicitor Team")> _
    Public Class FundRaisingCustomerSolicitorTeam
        Inherits BusinessObject
        Implements IFundRaisingCustomerSolicitorTeam

        ''' <summary>
        ''' Builds an instance with no container, row or schema.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection but passes Nothing as the row, so any row set-up is
        ''' left to the base class.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its owning collection, which is how
        ''' loaded records are wrapped.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema rather than from a container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature the .NET serialization formatter calls when the object is deserialized
        ''' through ISerializable; both arguments go straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type Implements IBusinessObject.ContainerType
            Get
                ' Names the collection class that owns instances of this type, so the framework
                ' can create or check the right container.
                Return GetType(FundRaisingCustomerSolicitorTeams)
            End Get
        End Property

        Public Overridable Property FundRaisingCustomerSolicitorTeamId() As Long Implements IFundRaisingCustomerSolicitorTeam.FundRaisingCustomerSolicitorTeamId
            Get
                ' The column value comes back as Object; if Getter yields Nothing, CType turns it
                ' into 0 instead of failing.
                Return CType(Getter("FundRaisingCustomerSolicitorTeamId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingCustomerSolicitorTeamId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IFundRaisingCustomerSolicitorTeam.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingCustomerSolicitorTeam.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' MasterCustomerId and SubCustomerId together identify the prospect; neither is enough
        ''' alone.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements IFundRaisingCustomerSolicitorTeam.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingCustomerSolicitorTeam.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property


        ''' <summary>
        ''' SolicitorMasterCustomer and SolicitorSubCustomer form the same master/sub pair for the
        ''' solicitor assigned to the prospect.
        ''' </summary>
        Public Overridable Property SolicitorMasterCustomer() As String Implements IFundRaisingCustomerSolicitorTeam.SolicitorMasterCustomer
            Get
                Return CType(Getter("SolicitorMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SolicitorMasterCustomer", Value)
            End Set
        End Property

        Public Overridable Property SolicitorSubCustomer() As Integer Implements IFundRaisingCustomerSolicitorTeam.SolicitorSubCustomer
            Get
                Return CType(Getter("SolicitorSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SolicitorSubCustomer", Value)
            End Set
        End Property

        Public Overridable Property Team() As String Implements IFundRaisingCustomerSolicitorTeam.Team
            Get
                Return CType(Getter("Team"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Team", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the team class as a code object; TeamClassCodeString below offers the same column
        ''' as plain text.
        ''' </summary>
        Public Overridable Property TeamClassCode() As ICode Implements IFundRaisingCustomerSolicitorTeam.TeamClassCode
            Get
                Return CType(Getter("TeamClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("TeamClassCode", Value)
            End Set
        End Property

        Public Property TeamClassCodeString() As String
            Get
                ' Uses the two-argument Getter overload and converts the result to String, unlike
                ' the ICode cast in TeamClassCode.
                Return CType(Getter("TeamClassCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up through the current TeamClassCode object's List and stores the
                ' matching code object, so TeamClassCode must not be Nothing when this setter runs
                ' or the call raises NullReferenceException.
                TeamClassCode = TeamClassCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property BeginDate() As Date Implements IFundRaisingCustomerSolicitorTeam.BeginDate
            Get
                ' CDate of Nothing gives the default Date value, so an unset BeginDate reads as
                ' that minimum date, not as an error.
                Return CDate(Getter("BeginDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("BeginDate", Value)
            End Set
        End Property

        Public Overridable Property EndDate() As Date Implements IFundRaisingCustomerSolicitorTeam.EndDate
            Get
                Return CDate(Getter("EndDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool of Nothing gives False, so an unset flag reads as inactive.
        ''' </summary>
        Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingCustomerSolicitorTeam.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IFundRaisingCustomerSolicitorTeam.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit columns AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so
        ''' callers cannot change them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingCustomerSolicitorTeam.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingCustomerSolicitorTeam.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingCustomerSolicitorTeam.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingCustomerSolicitorTeam.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only concurrency value, exposed so callers can see the record version but cannot
        ''' overwrite it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingCustomerSolicitorTeam.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Backing field with Friend access: the public property has no setter, so only code inside
        ''' the assembly can assign the total, and it starts at 0.
        ''' </summary>
        Friend _ProspectTotalGiving As Decimal

        Public Overridable ReadOnly Property ProspectTotalGiving() As Decimal Implements IFundRaisingCustomerSolicitorTeam.ProspectTotalGiving
            Get
                Return _ProspectTotalGiving
            End Get
        End Property

        ' Virtual Properties

        Public Overridable ReadOnly Property FundRaisingCustomer() As ICustomer Implements IFundRaisingCustomerSolicitorTeam.FundRaisingCustomer
            Get
                ' The linked objects from here on are fetched by name through Getter and cast to
                ' their interfaces; none has a setter, so they change only through the key columns
                ' or the base class.
                Return CType(Getter("FundRaisingCustomer"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property SolicitorCustomer() As ICustomer Implements IFundRaisingCustomerSolicitorTeam.SolicitorCustomer
            Get
                Return CType(Getter("SolicitorCustomer"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property TeamInfo() As IFundRaisingTeam Implements IFundRaisingCustomerSolicitorTeam.TeamInfo
            Get
                Return CType(Getter("TeamInfo"), IFundRaisingTeam)
            End Get
        End Property

        Public Overridable ReadOnly Property SolicitorGoals() As IFundRaisingSolicitorGoals Implements IFundRaisingCustomerSolicitorTeam.SolicitorGoals
            Get
                Return CType(Getter("SolicitorGoals"), IFundRaisingSolicitorGoals)
            End Get
        End Property

        ''' <summary>
        ''' Starts as String.Empty so the property returns an empty string rather than Nothing until
        ''' assembly code assigns a name.
        ''' </summary>
        Friend _SolicitorLastFirstName As String = String.Empty

        Public Overridable ReadOnly Property SolicitorLastFirstName() As String Implements IFundRaisingCustomerSolicitorTeam.SolicitorLastFirstName
            Get
                Return _SolicitorLastFirstName
            End Get
        End Property


        ''' <summary>
        ''' Same pattern as the solicitor name: Friend field, empty by default, exposed read-only.
        ''' </summary>
        Friend _ProspectLastFirstName As String = String.Empty
        Public Overridable ReadOnly Property ProspectLastFirstName() As String Implements IFundRaisingCustomerSolicitorTeam.ProspectLastFirstName
            Get
                Return _ProspectLastFirstName
            End Get
        End Property

        '''<summary> Appeal Code </summary>
        Public Overridable Property Appeal() As String Implements IFundRaisingCustomerSolicitorTeam.Appeal
            Get
                ' Appeal holds the code stored in the column, while AppealInfo below returns the
                ' linked appeal object; Campaign and Fund follow the same code and info pairing.
                Return CType(Getter("Appeal"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Appeal", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IFundRaisingCustomerSolicitorTeam.AppealInfo
            Get
                Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
            End Get
        End Property

        ''' <summary> Campaign </summary>
        Public Overridable Property Campaign() As String Implements IFundRaisingCustomerSolicitorTeam.Campaign
            Get
                Return CType(Getter("Campaign"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Campaign", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IFundRaisingCustomerSolicitorTeam.CampaignInfo
            Get
                Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
            End Get
        End Property

        ''' <summary> Fund </summary>
        Public Overridable Property Fund() As String Implements IFundRaisingCustomerSolicitorTeam.Fund
            Get
                Return CType(Getter("Fund"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Fund", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IFundRaisingCustomerSolicitorTeam.FundInfo
            Get
                Return CType(Getter("FundInfo"), IFundRaisingFund)
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other settable properties, the reassigned solicitor pair is stored in plain
        ''' fields, not through Setter, so assigning it does not write a column value.
        ''' </summary>
        Friend _ReassignedSolicitorMasterCustomer As String = String.Empty
        Public Overridable Property ReassignedSolicitorMasterCustomer() As String Implements IFundRaisingCustomerSolicitorTeam.ReassignedSolicitorMasterCustomer
            Get
                Return _ReassignedSolicitorMasterCustomer
            End Get

            Set(value As String)
                _ReassignedSolicitorMasterCustomer = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 0 until set, paired with ReassignedSolicitorMasterCustomer as the master/sub
        ''' identity of the new solicitor.
        ''' </summary>
        Friend _ReassignedSolicitorSubCustomer As Integer

        Public Overridable Property ReassignedSolicitorSubCustomer() As Integer Implements IFundRaisingCustomerSolicitorTeam.ReassignedSolicitorSubCustomer
            Get
                Return _ReassignedSolicitorSubCustomer
            End Get

            Set(value As Integer)
                _ReassignedSolicitorSubCustomer = value
            End Set
        End Property

        '''<summary> This procedure gets target prospect. </summary>
        Public Overridable Function GetProspectAssignedToOtherSolicitor() As DataSet Implements IFundRaisingCustomerSolicitorTeam.GetProspectAssignedToOtherSolicitor
            ' Always throws in this class; callers get a working result only from an override, as
            ' the message says.
            Throw New NotImplementedException(" GetProspectAssignedToOtherSolicitor is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary> This procedure validate issues. </summary>
        Public Overridable Sub ValidateProspectAssignedToOtherSolicitorIssue() Implements IFundRaisingCustomerSolicitorTeam.ValidateProspectAssignedToOtherSolicitorIssue
            ' Always throws here as well; this class has no validation logic for the reassignment.
            Throw New NotImplementedException(" ValidateProspectAssignedToOtherSolicitorIssue is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function IsProspectAssignedToOtherSolicitor() As Boolean Implements IFundRaisingCustomerSolicitorTeam.IsProspectAssignedToOtherSolicitor
            ' Always throws here; no boolean result is computed in this class.
            Throw New NotImplementedException(" IsProspectAssignedToOtherSolicitor is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Shadows hides the base class's PropertyDescriptors, so the column order below applies
        ''' only when called through this type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim cols As PropertyDescriptorCollection
            ' In Visual Basic the bound 20 declares 21 slots, indices 0 to 20, which the
            ' assignments below fill exactly.
            Dim names(20) As String
            Dim atts(0) As System.Attribute
            names(0) = "FundRaisingCustomerSolicitorTeamId"
            names(1) = "OrganizationId"
            names(2) = "OrganizationUnitId"
            names(3) = "MasterCustomerId"
            names(4) = "SubCustomerId"
            names(5) = "SolicitorMasterCustomer"
            names(6) = "SolicitorSubCustomer"
            names(7) = "Team"
            names(8) = "TeamClassCode"
            names(9) = "BeginDate"
            names(10) = "EndDate"
            names(11) = "ActiveFlag"
            names(12) = "Comments"
            names(13) = "AddedBy"
            names(14) = "AddedOn"
            names(15) = "ChangedBy"
            names(16) = "ChangedOn"
            names(17) = "ConcurrencyId"
            names(18) = "Appeal"
            names(19) = "Campaign"
            names(20) = "Fund"
            ' A single BindableAttribute(True) is the attribute filter passed to the property
            ' lookup for the interface's implementing type.
            atts(0) = New BindableAttribute(True)
            cols = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingCustomerSolicitorTeam)), atts)
            ' PropertyDescriptorCollection.Sort with a name array puts the listed properties first
            ' in this order, for example FundRaisingCustomerSolicitorTeamId then OrganizationId,
            ' and sorts any others after them alphabetically.
            Return cols.Sort(names)
        End Function

    End Class ' FundRaisingCustomerSolicitorTeam 

End Namespace
