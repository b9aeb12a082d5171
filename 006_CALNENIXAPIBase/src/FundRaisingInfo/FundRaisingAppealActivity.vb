Imports CALNENIX.API.Core
Imports API = CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports System.Data
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Marketing
Imports CALNENIX.API.SubscriptionInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' Appeal activity business object. It keeps Campaign in step with the selected appeal's
    ''' campaign and derives market and list codes from the key code.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingAppealActivity
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAppealActivity

#Region "Private Varibales"

        ''' <summary>
        ''' This caches the campaign stored on the current appeal. Empty means not looked up yet or
        ''' none found, so the lookup is retried on later calls.
        ''' </summary>
        Private _Compaign As String = String.Empty

#End Region

#Region " Constructors "
        ''' <summary>
        ''' Deserialize a <see cref="FundRaisingAppealActivity">Appeal Activity</see> instance.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppealActivity">FundRaisingAppealActivity</see> without a collection.
        ''' </summary>
        ''' <remarks>This should only be used when creating an independently-tracked child object.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Creates a new instance of <see cref="FundRaisingAppealActivity">FundRaisingAppealActivity</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">collection</see> containing the object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppealActivity">FundRaisingAppealActivity</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">collection</see> containing the object.</param>
        ''' <param name="Row">The <see cref="DataRow"/> containing the data for this object.</param>
        ''' <remarks>This constructor should only called when rehydrating objects from the database.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Property Appeal() As String
            Get
                Return MyBase.Appeal
            End Get
            Set(value As String)
                Dim Changed As Boolean         'rules
                ' The previous appeal is captured before the base set, so a real change can be
                ' detected below.
                Dim CurrValue As String = MyBase.Appeal    'current 
                MyBase.Appeal = value          'new value
                Dim test As Boolean = MyBase.Appeal.Length > 0 AndAlso (AppealInfo Is Nothing)
                InvalidAppealIssue.Assert(test, Me)
                'if appeal changed then reset campaign
                Changed = (Not test)           'if no rule violation then appeal rule has changed
                ' The cache is cleared only for a valid appeal that actually changed. An invalid
                ' appeal keeps the old cached campaign.
                If Changed AndAlso Not CALNENIX.Common.Utilities.StringsEqual(CurrValue, Me.Appeal) Then
                    _Compaign = String.Empty
                End If
                ' Passing True writes the appeal's campaign over Campaign whenever one is found.
                SetCampaign(True)
            End Set
        End Property

        Public Overrides Property Campaign() As String
            Get
                Return MyBase.Campaign
            End Get
            Set(value As String)
                MyBase.Campaign = value
            End Set
        End Property


        Public Overrides Property Fund() As String
            Get
                Return MyBase.Fund
            End Get
            Set(value As String)
                MyBase.Fund = value
            End Set
        End Property

        ''' <summary>
        ''' Validate KeyCode, reset ListCode and MarketCode
        ''' </summary>
        ''' <value>MkeyCode</value>
        ''' <remarks></remarks>
        Public Overrides Property KeyCode() As String
            Get
                Return MyBase.KeyCode
            End Get
            Set(ByVal value As String)
                MyBase.KeyCode = value
                ' The issue is raised only for a non-empty key code with no matching mail master
                ' record.
                InvalidKeyCodeIssue.Assert(MyBase.KeyCode.Length > 0 AndAlso MarketingMailMasterInfo Is Nothing, Me)

                ' A resolving key code overwrites the market and list codes with the values from
                ' its mail master record.
                If MyBase.KeyCode.Length > 0 AndAlso Not MarketingMailMasterInfo Is Nothing Then
                    MarketCode = MarketingMailMasterInfo.MarketCode
                    ListCode = MarketingMailMasterInfo.ListCode
                End If
                SetRequiredFields()
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            'always reset the campaign override
            SetCampaign(True)
        End Sub

        ''' <summary>
        ''' fills appeal campaign .
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetRequiredFields()
            'additional set the campaign here to protect user inputted value if exists
            SetCampaign(False)
        End Sub

        ''' <summary>
        ''' Validate activitydate,marketcode and listcode
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' An activity dated before the appeal's begin date is flagged. No check happens when
            ' the appeal is missing or has no begin date.
            Dim test As Boolean = Not Me.AppealInfo Is Nothing AndAlso Me.AppealInfo.BeginDate <> Date.MinValue AndAlso Me.AppealInfo.BeginDate > Me.ActivityDate

            InvalidActivityDateIssue.Assert(test, Me)
            ' Empty market or list codes pass. Only non-empty codes that do not resolve are
            ' flagged.
            InvalidMarketCodeIssue.Assert(MarketCode.Length > 0 AndAlso MarketingMarketMasterInfo Is Nothing, Me)
            InvalidListCodeIssue.Assert(ListCode.Length > 0 AndAlso MarketingListMasterInfo Is Nothing, Me)

        End Sub

        ''' <summary>
        ''' Get campaign from database for current appeal.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetCampaign()
            'get campaign for the current appeal
            Dim req As New SelectRequest()
            req.AddTable("FND_APPEAL", "")
            req.AddColumn("CAMPAIGN")
            ' Every value goes through QuoteString before it is put into the condition text.
            req.AddCondition(String.Format("ORG_ID={0} AND ORG_UNIT_ID={1} AND APPEAL={2}" _
                                    , CALNENIX.Common.Functions.QuoteString(Me.OrganizationId) _
                                    , CALNENIX.Common.Functions.QuoteString(Me.OrganizationUnitId) _
                                    , CALNENIX.Common.Functions.QuoteString(Me.Appeal)))
            Dim oRes As IResultSet
            oRes = [Global].App.GetData(req)

            'unpack result to get data 
            Dim DS As DataSet = oRes.Unpack
            ' reset the campaign property
            If Not DS Is Nothing AndAlso DS.Tables.Count > 0 AndAlso DS.Tables(0).Rows.Count = 1 AndAlso Not IsDBNull(DS.Tables(0).Rows(0)(0)) Then
                ' The cache is set only for exactly one non-null row. Otherwise it keeps its
                ' current value.
                _Compaign = CStr(DS.Tables(0).Rows(0)(0))
            End If
        End Sub


        ''' <summary>
        ''' Set campaign if campaign is empty or if campaign is read only.
        ''' Campaign will only be set back if user changed the value to something else.
        ''' </summary>
        ''' <param name="boolChangeCampaign">true if campaign rule changed,; false, otherwise</param>
        ''' <remarks></remarks>
        Private Sub SetCampaign(ByVal boolChangeCampaign As Boolean)
            ' The database is queried only once org, org unit and appeal are all known and nothing
            ' is cached yet.
            If OrganizationId.Length > 0 AndAlso OrganizationUnitId.Length > 0 AndAlso Appeal.Length > 0 AndAlso String.IsNullOrEmpty(_Compaign) Then
                GetCampaign()
            End If

            'set the campaign
            If boolChangeCampaign AndAlso Not String.IsNullOrEmpty(_Compaign) Then
                Campaign = _Compaign
            End If
            ' Campaign is locked only while it equals the appeal's campaign. An appeal without a
            ' campaign, or a user value that differs, leaves it editable.
            [ReadOnly]("Campaign") = Not String.IsNullOrEmpty(_Compaign) AndAlso CALNENIX.Common.Utilities.StringsEqual(Campaign, _Compaign)
        End Sub

        ''' <summary>
        ''' Set required fields
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetRequiredFields()
            ' List and market codes become required only when the key code resolves to a mail
            ' master record.
            Required("ListCode") = MyBase.KeyCode.Length > 0 AndAlso Not MarketingMailMasterInfo Is Nothing
            Required("MarketCode") = MyBase.KeyCode.Length > 0 AndAlso Not MarketingMailMasterInfo Is Nothing
        End Sub

    End Class

End Namespace
