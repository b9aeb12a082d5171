Imports System.Text
Imports CALNENIX.API.[Interface].Core
Imports CALNENIX.API.[Interface].FundRaisingInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo.FundRaisingMovesPlan
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace FundRaisingInfo

    ''' <summary>
    ''' Extends the <see cref="FundRaisingCustomer"/> to implement specific funraising functionality.
    ''' </summary>
    <Serializable>
    Public Class FundRaisingCustomer
        Inherits Generated.FundRaisingInfo.FundRaisingCustomer

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        Private _SolicitorTeam As IFundRaisingCustomerSolicitorTeams
        ''' <summary>
        ''' -1 marks a total as not yet loaded. The getters only query while the value is below
        ''' zero.
        ''' </summary>
        Private _TotalHardCredits As Decimal = -1
        Private _TotalSoftCredits As Decimal = -1
        Private _InvolvementData As System.Data.DataSet
        Private _GetRecentDonorActivities As System.Data.DataSet
        Private _GetRecentDonationOrders As System.Data.DataSet


        ''' <summary>
        ''' Gets the collection of AppealActivityDetailInfo-related objects.
        ''' </summary>
        ''' <value>The AppealActivityDetailInfo.</value>
        Public Overrides ReadOnly Property AppealActivityDetailInfo() As API.CustomerInfo.ICustomerActivities
            Get
                ' The child list is built on first access, with the organization filter applied.
                ' Later reads reuse the registered child without refilling it.
                If (Not (MyBase.Children.Contains("AppealActivityDetailInfo"))) Then
                    Call InitializeAppealActivityDetailInfoList(CType(Me.Schema("AppealActivityDetailInfo"), IListPropertyInfo))
                End If
                Return MyBase.AppealActivityDetailInfo
            End Get
        End Property


        ''' <summary>
        ''' Gets a value indicating whether or not this instance has a relationship to a matching gift plan
        ''' </summary>
        ''' <value>The fund raising matching flag.</value>
        Public Overrides ReadOnly Property FundRaisingMatchingFlag() As Boolean
            Get
                ' Returns False when there is no CustomerInfo or when it has no matching gift
                ' plans.
                If (Me.CustomerInfo Is Nothing OrElse Me.CustomerInfo.CusMatchingGiftPlanInfo.Count = 0) Then
                    Return False
                End If
                Return True
            End Get
        End Property


        ''' <summary>
        ''' Gets a value indicating whether or not the Customer has a Moves Plan that has a Pending status.
        ''' </summary>
        ''' <value><c>true</c> if [has pending moves plan]; otherwise, <c>false</c>.</value>
        Public Overrides ReadOnly Property HasPendingMovesPlan() As Boolean
            Get
                ' A single plan with status "PENDING" is enough to return True.
                If (Me.MovePlans Is Nothing OrElse Me.MovePlans.FindObject("MovesPlanStatusCodeString", "PENDING") Is Nothing) Then
                    Return False
                End If
                Return True
            End Get
        End Property


        ''' <summary>
        ''' Gets or sets the income range code; setting it updates the income update date.
        ''' </summary>
        ''' <value>The income range code - an ICode.</value>
        Public Overrides Property IncomeRangeCode() As Core.ICode
            Get
                Return MyBase.IncomeRangeCode
            End Get
            Set(value As Core.ICode)
                MyBase.IncomeRangeCode = value
                ' Stores only the date part of the server time, and does so on every set, even
                ' when the value is unchanged.
                Me.IncomeUpdateDate = [Global].App.ServerDateTime.Date
            End Set
        End Property

        ''' <summary>
        ''' Master customer identifier.
        ''' </summary>
        ''' <value>The master customer id.</value>
        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                ' The base value is stored first, so SetReadOnly and the CustomerInfo lookup run
                ' after the id change. An acknowledgement name that is already filled in is kept.
                MyBase.MasterCustomerId = value
                SetReadOnly()

                If Not CustomerInfo Is Nothing Then
                    If String.IsNullOrEmpty(AcknowledgementName) Then
                        AcknowledgementName = CustomerInfo.LabelName
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the subcustomer id.
        ''' </summary>
        ''' <value>The sub customer id.</value>
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                MyBase.SubCustomerId = value
                SetReadOnly()

                If Not CustomerInfo Is Nothing Then
                    If String.IsNullOrEmpty(AcknowledgementName) Then
                        AcknowledgementName = CustomerInfo.LabelName
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets a value indicating whether this instance is anonynous.
        ''' </summary>
        ''' <value><c>true</c> if [anonymous flag]; otherwise, <c>false</c>.</value>
        Public Overrides Property AnonymousFlag() As Boolean
            Get
                Return MyBase.AnonymousFlag
            End Get
            Set(value As Boolean)
                ' Each time the flag is set, the parent customer's acknowledgement field is locked
                ' or unlocked to match. SetAcknowledgementName then overwrites the name, so
                ' clearing the flag replaces any custom name with the label name.
                MyBase.AnonymousFlag = value

                If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is ICustomer Then
                    ParentObject.ReadOnly("AcknowledgementName") = AnonymousFlag
                End If

                SetAcknowledgementName()
            End Set

        End Property

        ''' <summary>
        ''' Calculates and returns the total amount of soft credits the donor has been credited with.
        ''' </summary>
        ''' <value>The total soft credits - a decimal.</value>
        Public Overrides ReadOnly Property TotalSoftCredits() As Decimal
            Get
                ' The first read loads the value, and later reads return the cached figure for the
                ' life of this instance.
                If _TotalSoftCredits < 0 Then
                    RetrieveFundCredits()
                End If
                Return _TotalSoftCredits
            End Get
        End Property

        ''' <summary>
        ''' Calculates and returns the total amount of hard credits the donor has been credited with.
        ''' </summary>
        ''' <value>The total hard credits - a decimal.</value>
        Public Overrides ReadOnly Property TotalHardCredits() As Decimal
            Get
                If _TotalHardCredits < 0 Then
                    RetrieveFundCredits()
                End If
                Return _TotalHardCredits
            End Get
        End Property


        ''' <summary>
        ''' Loads both totals with one query. Only the hard total is checked, so a single round trip
        ''' sets both fields, and the soft getter relies on that.
        ''' </summary>
        Private Sub RetrieveFundCredits()
            If (_TotalHardCredits < 0) Then
                Dim oSql As New System.Text.StringBuilder
                With oSql
                    ' ISNULL turns "no credit rows" into 0.00 rather than NULL, so the Decimal
                    ' casts below succeed and a donor with no credits is cached as zero. Rows
                    ' whose flag is neither 'Y' nor 'N' count toward neither total. Example:
                    ' credits of 100 'Y', 50 'N' and 25 'Y' give soft 125 and hard 50.
                    .Append("SELECT ISNULL(SUM(CASE SOFT_CREDIT_FLAG WHEN 'Y' THEN CREDIT_AMOUNT ELSE 0 END), 0.00) AS TOTAL_SOFT_CREDITS, ")
                    .Append("ISNULL(SUM(CASE SOFT_CREDIT_FLAG WHEN 'N' THEN CREDIT_AMOUNT ELSE 0 END), 0.00) AS TOTAL_HARD_CREDITS ")
                    .Append("FROM FND_CREDIT (NOLOCK) WHERE ORG_ID = ")
                    .Append(QuoteString(OrganizationId))
                    .Append(" AND ORG_UNIT_ID = ")
                    .Append(QuoteString(OrganizationUnitId))
                    .Append(" AND MASTER_CUSTOMER_ID= ")
                    .Append(QuoteString(MasterCustomerId))
                    .Append(" AND SUB_CUSTOMER_ID= ")
                    .Append(SubCustomerId.ToString())
                End With


                Dim oResult As IResultSet = [Global].App.GetData(New SimpleRequest("T1", oSql.ToString()))
                Dim oDS As DataSet = oResult.Unpack()

                ' Only a result of exactly one table with one row is accepted. Otherwise both
                ' totals stay at -1, and the next read of either property queries again.
                If oDS IsNot Nothing AndAlso oDS.Tables.Count = 1 AndAlso oDS.Tables(0).Rows.Count = 1 Then
                    ' The table is read by the name "T1", which must match the name given to the
                    ' SimpleRequest above.
                    _TotalSoftCredits = CType(oDS.Tables("T1").Rows(0)("TOTAL_SOFT_CREDITS"), Decimal)
                    _TotalHardCredits = CType(oDS.Tables("T1").Rows(0)("TOTAL_HARD_CREDITS"), Decimal)
                End If

            End If
        End Sub


        ''' <summary>
        ''' Gets the current capability score for a prospect.
        ''' </summary>
        ''' <value>The current capability score.</value>
        Public Overrides ReadOnly Property CurrentCapabilityScore() As API.FundRaisingInfo.IFundRaisingCapabilityScore
            Get
                ' Recomputed on every read, so it follows changes to CapabilityScores.
                Return GetCurrentCapabilityScore()
            End Get
        End Property

        ''' <summary>
        ''' Gets the count of all relationships for this instance.
        ''' </summary>
        ''' <value>The relationship count.</value>
        Public Overrides ReadOnly Property RelationshipCount() As Integer
            Get
                ' Counts relationships still active today: END_DATE is null or on or after today.
                ' The parenthesis flags produce "... AND (END_DATE IS NULL OR END_DATE >= today)".
                ' Example: a relationship ending today is counted, and one that ended yesterday is
                ' not.
                Dim nRelationShipCount As Integer = 0
                ' Retrieve the count of all relationsips associated with this record.
                Dim oSelectRequest As ISelectRequest = New SelectRequest("CUS_RELATIONSHIP")
                With oSelectRequest
                    .Tables.Add("CUS_RELATIONSHIP")
                    .Tables("CUS_RELATIONSHIP").AggregateExpressions.Add(New AggregrateCountExpression("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID"))
                    .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
                    .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))
                    .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE1", "NULL", ParameterDirection.Input, QueryOperatorType.IsNull))
                    .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE2", InvariantDateFormat([Global].App.ServerDateTime.Date), ParameterDirection.Input, QueryOperatorType.GreaterThanEqualTo))
                    CType(.Parameters("END_DATE1"), ParameterItem).ParentheseOpen = True
                    CType(.Parameters("END_DATE2"), ParameterItem).ConjunctionType = ConjunctionType.Or
                    CType(.Parameters("END_DATE2"), ParameterItem).ParentheseClose = True
                End With
                Dim oResult As IQueryResult = [Global].App.Execute(oSelectRequest)

                ' A failed query or an empty result yields 0 rather than an error. The count is
                ' queried again on every read.
                If oResult.Success AndAlso oResult.DataSet IsNot Nothing AndAlso oResult.DataSet.Tables.Count > 0 Then
                    If oResult.DataSet.Tables(0).Rows.Count > 0 Then
                        nRelationShipCount = CInt(oResult.DataSet.Tables(0).Rows(0)(0))
                    End If
                End If

                Return nRelationShipCount
            End Get
        End Property

        ''' <summary>
        ''' The full path to the folder containing Html pages to be incorporated into the online help.
        ''' </summary>
        ''' <value>The file path.</value>
        Public Overrides ReadOnly Property HeaderResourcesPath() As String
            Get
                ' Resolved against the process's current directory, so the result depends on where
                ' the application was started.
                Return IO.Path.Combine(Environment.CurrentDirectory, "HTMLPages")
            End Get
        End Property

        ''' <summary>
        ''' Gets a value indicating whether the constituent image should be displayed or not.
        ''' </summary>
        ''' <value>The constituent image setting - a string.</value>
        Public Overrides ReadOnly Property DisplayConstituentImage() As String
            Get
                If [Global].App.ApplicationRuntimeParameters.UseConstituentImages Then
                    Return "DisplayImage"
                End If
                Return "DoNotDisplayImage"
            End Get
        End Property

        ''' <summary>
        ''' The api.config file that contains the path to the application images.
        ''' </summary>
        ''' <value>The application images API. base URL.</value>
        Public Overrides ReadOnly Property ApplicationImagesURL() As String
            Get
                Return [Global].App.ApplicationRuntimeParameters.ApplicationImagesURL
            End Get
        End Property

        Private _CustomerHeaderHelper As Core.ICustomerHeaderHelper = Nothing

        ''' <summary>
        ''' Gets the customer header helper object for this customer. Used to display the customer header.
        ''' </summary>
        ''' <value>The customer header helper object.</value>
        Public Overrides ReadOnly Property CustomerHeaderHelper() As Core.ICustomerHeaderHelper
            Get
                ' Built once from the CustomerInfo at first read, then reused.
                If _CustomerHeaderHelper Is Nothing Then

                    _CustomerHeaderHelper = New CustomerInfo.CustomerHeaderHelper(Me.CustomerInfo)
                End If

                Return _CustomerHeaderHelper
            End Get
        End Property


        ''' <summary>
        ''' After the record is filled into memory, update the read-only status for certain fields.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            SetReadOnly()

            ' After a fill, the acknowledgement name is locked for anonymous donors on this object
            ' and on a parent customer.
            Me.ReadOnly("AcknowledgementName") = AnonymousFlag
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ICustomer Then
                Me.ParentObject.ReadOnly("AcknowledgementName") = AnonymousFlag
            End If

        End Sub

        ''' <summary>
        ''' Do not save a Fundraising Customer if the parent is new
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' For a new parent Customer the id assertion is skipped. The team record and score end
            ' dates below are still processed.
            If TypeOf Me.ParentObject Is Customer AndAlso Me.ParentObject.IsNewObjectFlag Then
                ' DO NOT save the object. SetDirty is handled at the customer level
            Else
                CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            End If

            ' Runs on every Validate, so validation itself can add a solicitor team record.
            CreateSolicitorCustomerTeamRecord()

            ' Score end dates are recalculated only when the score list has changed.
            If CapabilityScores.IsDirty Then
                CapabilityScores.UpdateEndDates()
            End If
        End Sub

        ''' <summary>
        ''' Sets the default field values when new FundRaisingCustomer records are created.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is ICustomer Then
                ParentObject.ReadOnly("AcknowledgementName") = AnonymousFlag
            End If

            SetAcknowledgementName()

            SetReadOnly()

            ' Org and org unit are taken from the current business context.
            OrganizationId = BusinessContext.OrgId
            OrganizationUnitId = BusinessContext.OrgUnitId
        End Sub

        ''' <summary>
        ''' Creates an adhoc plan, if the target customer does not already have one.
        ''' </summary>
        ''' <param name="MovesPlanType">Type of the moves plan.</param>
        ''' <param name="SolicitorMasterCustomerId">The master id of the prospect plan solicitor.</param>
        ''' <param name="SolicitorSubCustomerId">The sub id of the prospect plan solicitor.</param>
        ''' <param name="LeadVolunteerMasterId">The master id of the prospect plan lead volunteer.</param>
        ''' <param name="LeadVolunteerSubId">The sub id of the prospect plan lead volunteer.</param>
        ''' <returns><c>True</c> if successful, <c>False</c> otherwise.</returns>
        Public Overrides Function CreateAdHocMovesPlan(ByVal MovesPlanType As String, ByVal SolicitorMasterCustomerId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean
            ' Clears any issue left from an earlier call. It is raised again only if a plan of
            ' this type already exists.
            PlanAlreadyExistsIssue.Assert(False, Me)

            Dim bSuccess As Boolean = False
            If Not MovePlans.PlanExistsForProspect(MasterCustomerId, SubCustomerId, MovesPlanType, True) Then
                Dim oMovePlan As IFundRaisingProspectMovesPlan = MovePlans.AddNew()
                oMovePlan.SolicitorMastCustId = SolicitorMasterCustomerId
                oMovePlan.SolicitorSubCustId = SolicitorSubCustomerId
                oMovePlan.LeadVolunteerMasterCustomerId = LeadVolunteerMasterId
                oMovePlan.LeadVolunteerSubCustomerId = LeadVolunteerSubId
                oMovePlan.MovesPlanType.Code = MovesPlanType
                oMovePlan.PriorityRatingCode.Code = PriorityRatingCode
                ' Requires CustomerInfo to be loaded, because its search group is copied onto the
                ' plan.
                oMovePlan.PrimarySearchGroup = Me.CustomerInfo.PrimarySearchGroup

                bSuccess = True
            Else
                PlanAlreadyExistsIssue.Assert(True, Me)
                bSuccess = False
            End If

            Return bSuccess
        End Function

        ''' <summary>
        ''' Creates a new FundRaisingMovesPlan, for the FundRaisingCustomer object based
        ''' on a FundRaisingMovesPlanTemplate.
        ''' </summary>
        ''' <param name="TemplateID">The ID of the Moves Plan Template to use for the new Moves Plan.</param>
        ''' <param name="SolicitorMasterCustomerId">The ID of the Solicitor's Master Customer ID.</param>
        ''' <param name="SolicitorSubCustomerId">The ID of the Solicitor's Sub Customer ID.</param>
        ''' <param name="LeadVolunteerMasterId">The ID of the Lead Volunteer's Master Customer ID.</param>
        ''' <param name="LeadVolunteerSubId">The ID of the Lead Volunteer's Sub Customer ID</param>

        Public Overrides Function CreateMovesPlanForProspectFromTemplate(ByVal TemplateID As Long, ByVal SolicitorMasterCustomerId As String, ByVal SolicitorSubCustomerId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean
            Dim oTemplate As API.FundRaisingInfo.IFundRaisingMovesPlanTemplate = Nothing

            ' Both issues are cleared first, so only the outcome of this call is reported.
            InvalidTemplateIssue.Assert(False, Me)
            PlanAlreadyExistsIssue.Assert(False, Me)

            Dim oTemplates As IFundRaisingMovesPlanTemplates = CType(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingMovesPlanTemplates"), IFundRaisingMovesPlanTemplates)
            oTemplates.Fill(CDec(TemplateID))

            ' An unknown template id raises InvalidTemplateIssue and returns False without adding
            ' a plan.
            If oTemplates.Count = 0 Then
                'The template is invalid 
                InvalidTemplateIssue.Assert(True, Me)
                Return False
            Else
                ' Existence is checked by template id here, whereas the ad hoc method checks by
                ' plan type.
                If Not MovePlans.PlanExistsForProspect(MasterCustomerId, SubCustomerId, TemplateID, True) Then
                    Dim newMovePlan As API.FundRaisingInfo.IFundRaisingProspectMovesPlan = MovePlans.AddNew()
                    newMovePlan.SolicitorMastCustId = SolicitorMasterCustomerId
                    newMovePlan.SolicitorSubCustId = SolicitorSubCustomerId
                    newMovePlan.LeadVolunteerMasterCustomerId = LeadVolunteerMasterId
                    newMovePlan.LeadVolunteerSubCustomerId = LeadVolunteerSubId
                    newMovePlan.FundRaisingMovesPlanTemplateId = TemplateID
                    newMovePlan.PriorityRatingCode.Code = PriorityRatingCode
                    newMovePlan.PrimarySearchGroup = Me.CustomerInfo.PrimarySearchGroup

                    Return True
                Else
                    PlanAlreadyExistsIssue.Assert(True, Me)
                    Return False
                End If
            End If

        End Function

        ''' <summary>
        ''' Gets or sets the solicitor's MasterCustomerId
        ''' </summary>
        ''' <value>The solicitor master customer id.</value>
        Public Overrides Property SolicitorMasterCustomerId() As String
            Get
                Return MyBase.SolicitorMasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.SolicitorMasterCustomerId = value

            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the solicitor's sub customer id
        ''' </summary>
        ''' <value>The solicitor sub customer id.</value>

        Public Overrides Property SolicitorSubCustomerId() As Integer
            Get
                Return MyBase.SolicitorSubCustomerId
            End Get
            Set(ByVal value As Integer)

                MyBase.SolicitorSubCustomerId = value

                'All the information needs to be populated and therefore the solicitor info is filled from db
                If Me.SolicitorMasterCustomerId.Length > 0 Then
                    PopulateSolicitorInfo()
                End If

            End Set
        End Property


        ''' <summary>
        ''' Builds the AppealActivityDetailInfo child collection. It resolves the relationship's
        ''' schema mapping once, takes its fill mode from the container, registers the collection as
        ''' a child, then fills it.
        ''' </summary>
        Private Sub InitializeAppealActivityDetailInfoList(ByVal oProperty As IListPropertyInfo)
            Dim oCollection As IBusinessObjectCollection
            Dim oRelationshipPair As IRelationshipPair
            Dim oRelationship As IRelationship
            Dim sPropertyName As String = String.Empty

            oCollection = Nothing
            oRelationship = Nothing
            oRelationshipPair = Nothing
            sPropertyName = oProperty.Name

            If Me.Children.Contains(sPropertyName) Then
                oCollection = Me.Children(sPropertyName)
            Else
                oRelationship = oProperty.Relationship
                oCollection = Me.GetCollection(oRelationship.TargetCollectionInterface, sPropertyName, Me)
                ' SchemaResolved is stored on the relationship taken from the schema, so the
                ' property mapping loop runs once and is skipped after that.
                If Not oRelationship.SchemaResolved Then
                    oRelationship.SourceSchema = Me.Schema
                    oRelationship.TargetSchema = oCollection.Schema
                    For Each oRelationshipPair In oRelationship
                        oRelationshipPair.SourceProperty = CType(Me.Schema(oRelationshipPair.SourcePropertyName), IValuePropertyInfo)
                        oRelationshipPair.TargetProperty = CType(oCollection.Schema(oRelationshipPair.TargetPropertyName), IValuePropertyInfo)
                    Next
                    oRelationship.SchemaResolved = True
                End If

                ' A standalone object, with no container, gets a ReadWrite list. Otherwise the
                ' list uses the same fill mode as the container.
                If Me.Container Is Nothing Then
                    oCollection.FillMode = CollectionFillModeEnum.ReadWrite
                Else
                    oCollection.FillMode = Me.Container.FillMode
                End If

                Me.Children.Add(sPropertyName, oCollection)
                With oCollection
                    ' Restricts the rows to activities belonging to the current organization and
                    ' unit. Single quotes are doubled so the org ids cannot end the string literal
                    ' inside the subselect.
                    .Filter.Add(New FilterItem(String.Format("fnd_appeal_activity_id in ( select fnd_appeal_activity_id from fnd_appeal_activity  where org_id='{0}' and org_unit_id='{1}')", CStr(Me.BusinessContext.OrgId).Replace("'", "''"), CStr(Me.BusinessContext.OrgUnitId).Replace("'", "''"))))
                    .Fill()
                End With
            End If
        End Sub

        ''' <summary>
        ''' True only when the plan found for this solicitor has a team that includes the same
        ''' solicitor.
        ''' </summary>
        Private Function SolicitorAlreadyCreatedFromMovesPlan() As Boolean
            If MovePlans.Count > 0 Then
                Dim oPlan As IFundRaisingProspectMovesPlan = MovePlans.FindObject("SolicitorMastCustId", SolicitorMasterCustomerId)
                If Not oPlan Is Nothing AndAlso oPlan.SolicitorTeams.Count > 0 Then
                    Dim oTeamMember As IFundRaisingCustomerSolicitorTeam = oPlan.SolicitorTeams.FindObject("SolicitorMasterCustomer", SolicitorMasterCustomerId)
                    If Not oTeamMember Is Nothing Then
                        Return True
                    End If

                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Takes the first team record for this customer that is active today. An EndDate of
        ''' MinValue means open-ended. Setting the sub id also loads the solicitor details.
        ''' </summary>
        Private Sub DefaultExistingSolicitor()

            If Solicitors.Count > 0 Then
                Dim arrSolicitor() As IBusinessObject = Solicitors.FindAll("MasterCustomerId", MasterCustomerId)

                For Each solicitor As IFundRaisingCustomerSolicitorTeam In arrSolicitor
                    If solicitor.BeginDate.Date <= [Global].App.ServerDateTime.Date Then
                        If solicitor.EndDate <> DateTime.MinValue Then
                            If solicitor.EndDate.Date < [Global].App.ServerDateTime.Date Then
                                Continue For
                            End If
                        End If

                        SolicitorMasterCustomerId = solicitor.SolicitorMasterCustomer
                        SolicitorSubCustomerId = solicitor.SolicitorSubCustomer
                        Exit For

                    End If
                Next

            End If
        End Sub

        Private Sub SetAcknowledgementName()
            Me.ReadOnly("AcknowledgementName") = False

            If MyBase.AnonymousFlag Then
                ' Unlock first so the name can be written even when an earlier anonymous state
                ' made it read-only, then relock to match the flag. MyBase.AnonymousFlag is read
                ' directly rather than through the override. When the donor is not anonymous and
                ' there is no CustomerInfo, the current name is left as it is.
                AcknowledgementName = "Anonymous"
            ElseIf Not CustomerInfo Is Nothing Then
                AcknowledgementName = CustomerInfo.LabelName
            End If

            Me.ReadOnly("AcknowledgementName") = MyBase.AnonymousFlag
        End Sub

        ''' <summary>
        ''' Update the read-only status for certain fields.
        ''' </summary>
        Private Sub SetReadOnly()
            ' Only record type "I" counts as an individual. With no CustomerInfo the customer is
            ' treated as not an individual, so the spouse and children fields are cleared and
            ' locked.
            Dim NotIndividual As Integer = If(CustomerInfo IsNot Nothing AndAlso String.Equals(CustomerInfo.RecordType, "I"), 0, 1)

            ' Converting 1 to Boolean gives True, meaning "not an individual".
            Dim bSpouse As Boolean = NotIndividual
            If bSpouse Then
                SetNull("SpouseName")
                SetNull("SpouseBirthday")
                SetNull("ChildrenNames")
            End If

            Me.ReadOnly("SpouseName") = bSpouse
            Me.ReadOnly("SpouseBirthday") = bSpouse
            Me.ReadOnly("ChildrenNames") = bSpouse
        End Sub

        ''' <summary>
        ''' If the solicitorID and the subID are there then we need to populate the info in its properties else empty
        ''' </summary>

        Private Sub PopulateSolicitorInfo()

            ' A sub id of 0 is accepted, and negative sub ids skip the lookup.
            If SolicitorMasterCustomerId.Length > 0 AndAlso SolicitorSubCustomerId >= 0 Then
                Dim soliciators As IFundRaisingSolicitors = CType(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingSolicitors"), IFundRaisingSolicitors)
                With soliciators
                    .FillMode = CollectionFillModeEnum.ReadOnly
                    .Filter.Add("OrgId", BusinessContext.OrgId)
                    .Filter.Add("OrgUnitId", BusinessContext.OrgUnitId)
                    .Filter.Add("SolicitorMasterCustomer", SolicitorMasterCustomerId)
                    .Filter.Add("SolicitorSubCustomer", CStr(SolicitorSubCustomerId))
                    .Fill()
                    ' When the solicitor is not found, an unsaved entry is added so that
                    ' soliciators(0) below always exists.
                    If .Count = 0 Then
                        With .AddNew()
                            .SolicitorMasterCustomer = SolicitorMasterCustomerId
                            .SolicitorSubCustomer = SolicitorSubCustomerId
                        End With
                    End If
                    FundRaisingSolicitor = Nothing
                    FundRaisingSolicitor = soliciators(0)
                    'Updating the container
                    If Container IsNot Nothing Then CType(Container, BusinessObjectCollection).RaiseListChanged()
                End With

            End If

        End Sub

        ''' <summary>
        ''' Creates a solicitor customer team record and associates it to the customer.
        ''' </summary>
        Public Overrides Sub CreateSolicitorCustomerTeamRecord()
            ' Without a solicitor nothing is created. Setting a solicitor that already appears on
            ' a moves plan team also creates nothing.
            If Me.SolicitorMasterCustomerId.Length > 0 Then
                If Me.SolicitorAlreadyCreatedFromMovesPlan Then
                    Return
                End If

                Solicitors.Fill(False, True, True)
                If Solicitors.Count > 0 Then
                    Dim arrSolicitor() As IBusinessObject = Solicitors.FindAll("SolicitorMasterCustomer", Me.SolicitorMasterCustomerId)
                    For Each solicitor As IFundRaisingCustomerSolicitorTeam In arrSolicitor
                        ' An existing team row for this solicitor that is active today means no
                        ' new row is needed. A row that begins after today or ended before today
                        ' does not count. Example: a row ending today still blocks creation.
                        If solicitor.BeginDate.Date <= [Global].App.ServerDateTime.Date Then
                            If solicitor.EndDate <> DateTime.MinValue AndAlso solicitor.EndDate.Date < [Global].App.ServerDateTime.Date Then
                                Continue For
                            End If
                            Return
                        End If
                    Next

                End If

                ' The new team row starts today and is active. It is added to Solicitors here and
                ' saved with this object.
                Dim solicitorTeam = Solicitors.AddNew
                With solicitorTeam
                    .MasterCustomerId = Me.MasterCustomerId
                    .SubCustomerId = Me.SubCustomerId
                    .SolicitorMasterCustomer = Me.SolicitorMasterCustomerId
                    .SolicitorSubCustomer = Me.SolicitorSubCustomerId
                    .BeginDate = [Global].App.ServerDateTime.Date
                    .ActiveFlag = True
                End With

            End If


        End Sub

        ''' <summary>
        ''' Used to retrieve the involvement data dataset
        ''' </summary>
        Public Overrides Function GetInvolvementData() As DataSet

            ' Cached after the first successful call. A failed call leaves Nothing, so the next
            ' call tries again. Changing the customer ids afterwards does not reload the data.
            If _InvolvementData Is Nothing Then
                Dim request As IStoredProcedureRequest = New StoredProcedureRequest("FND_GetInvolvementData")
                With request.InvocationParameters
                    .Add(New StoredProcedureParameterItem("@org_id", BusinessContext.OrgId))
                    .Add(New StoredProcedureParameterItem("@org_unit_id", BusinessContext.OrgUnitId.ToString()))
                    .Add(New StoredProcedureParameterItem("@master_customer_id", Me.MasterCustomerId.ToString()))
                    .Add(New StoredProcedureParameterItem("@sub_customer_id", Me.SubCustomerId.ToString))
                End With

                Dim oRequest As IQueryRequest = New QueryRequest(request)

                Dim result As IQueryResult = [Global].App.Execute(oRequest)
                If result.Success Then
                    _InvolvementData = result.DataSet
                End If
            End If

            Return _InvolvementData
        End Function


        ''' <summary>
        ''' Used to retrieve the Donation Orders
        ''' </summary>
        Public Overrides Function GetRecentDonationOrders() As DataSet

            If _GetRecentDonationOrders Is Nothing Then
                Dim request As IStoredProcedureRequest = New StoredProcedureRequest("FND_GetRecentDonationOrders")
                With request.InvocationParameters
                    .Add(New StoredProcedureParameterItem("@org_id", BusinessContext.OrgId))
                    .Add(New StoredProcedureParameterItem("@org_unit_id", BusinessContext.OrgUnitId.ToString()))
                    .Add(New StoredProcedureParameterItem("@master_customer_id", Me.MasterCustomerId.ToString()))
                    .Add(New StoredProcedureParameterItem("@sub_customer_id", Me.SubCustomerId.ToString))
                End With

                Dim oRequest As IQueryRequest = New QueryRequest(request)

                Dim result As IQueryResult = [Global].App.Execute(oRequest)
                If result.Success Then
                    _GetRecentDonationOrders = result.DataSet
                End If
            End If

            Return _GetRecentDonationOrders
        End Function


        ''' <summary>
        ''' Used to retrieve the Donor Activities
        ''' </summary>
        Public Overrides Function GetRecentDonorActivities() As DataSet

            If _GetRecentDonorActivities Is Nothing Then
                Dim request As IStoredProcedureRequest = New StoredProcedureRequest("FND_GetRecentDonorActivities")
                With request.InvocationParameters
                    .Add(New StoredProcedureParameterItem("@org_id", BusinessContext.OrgId))
                    .Add(New StoredProcedureParameterItem("@org_unit_id", BusinessContext.OrgUnitId.ToString()))
                    .Add(New StoredProcedureParameterItem("@master_customer_id", Me.MasterCustomerId.ToString()))
                    .Add(New StoredProcedureParameterItem("@sub_customer_id", Me.SubCustomerId.ToString))
                    ' This procedure also receives the current user id.
                    .Add(New StoredProcedureParameterItem("@user", [Global].App.Context.UserId))
                End With

                Dim oRequest As IQueryRequest = New QueryRequest(request)

                Dim result As IQueryResult = [Global].App.Execute(oRequest)
                If result.Success Then
                    _GetRecentDonorActivities = result.DataSet
                End If
            End If

            Return _GetRecentDonorActivities
        End Function

        Private Function GetCurrentCapabilityScore() As API.FundRaisingInfo.IFundRaisingCapabilityScore
            Dim oCurrentScore As API.FundRaisingInfo.IFundRaisingCapabilityScore = Nothing

            ' The first score in collection order whose range covers today wins. Both ends of the
            ' range are inclusive, and a DateTo of MinValue means no end. Returns Nothing when no
            ' score covers today.
            If CapabilityScores.Count > 0 Then
                For Each oScore As API.FundRaisingInfo.IFundRaisingCapabilityScore In CapabilityScores
                    If oScore.DateFrom <= [Global].App.ServerDateTime.Date Then
                        If oScore.DateTo <> DateTime.MinValue Then
                            If oScore.DateTo < [Global].App.ServerDateTime.Date Then
                                Continue For
                            End If
                        End If

                        oCurrentScore = oScore
                        Exit For
                    End If
                Next
            End If

            Return oCurrentScore
        End Function
    End Class

End Namespace
