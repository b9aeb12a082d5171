' Keeps a prospect's fundraising moves plans in step with the customer relationship records that
' link the prospect to its primary contact, and answers whether a plan already exists for a
' prospect. PlanExistsForProspect checks the loaded items through FindAll first and falls back to
' a SQL query scoped to the current organization and unit. Save walks the modified plans before
' the base save: when a plan's primary contact changed, it end-dates the old contact's active
' relationships and adds a new reciprocal pair unless an active one exists. Relationships loaded
' for end-dating are held in oRelationships and saved only after the base save succeeds.
Namespace FundRaisingInfo
  <Serializable()> _
  Public Class FundRaisingProspectMovesPlans
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectMovesPlans
    ''' <summary>
    ''' Active fundraising relationships, loaded lazily: reset to Nothing at the start of each Save,
    ''' filled at most once by SetPrimaryContactEndDate, and saved after the plans only if it became
    ''' dirty.
    ''' </summary>
    Private oRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Add your event handlers here, e.g.
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    '''  A version of the constructor that allows the OrgId and OrgUnitId to be passed in to allow
    ''' direct instantiation from the Data Services layer.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

      'Add your initialization code here

    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Matches on prospect and template id; the empty MovesPlanType keeps the type out of both
    ''' filters. A match among the loaded items returns True without a database round trip;
    ''' otherwise the stored rows decide, and ExcludeNewlyAddedPlan affects only the in-memory
    ''' check.
    ''' </summary>
    Public Overrides Function PlanExistsForProspect(MasterCustomerId As String, SubCustomerId As Integer, FundRaisingMovesPlanTemplateId As Long, ExcludeNewlyAddedPlan As Boolean) As Boolean
      If Me.Items.Count > 0 AndAlso ExistsInCollection(MasterCustomerId, SubCustomerId, FundRaisingMovesPlanTemplateId, "", ExcludeNewlyAddedPlan) Then
        Return True
      End If

      Return ExistsInDatabase(MasterCustomerId, SubCustomerId, FundRaisingMovesPlanTemplateId, "")
    End Function

    ''' <summary>
    ''' Same lookup keyed by plan type: passing 0 as the template id leaves the template out of both
    ''' filters, because each helper adds it only when it is greater than zero.
    ''' </summary>
    Public Overrides Function PlanExistsForProspect(MasterCustomerId As String, SubCustomerId As Integer, MovesPlanType As String, ExcludeNewlyAddedPlan As Boolean) As Boolean
      If Me.Items.Count > 0 AndAlso ExistsInCollection(MasterCustomerId, SubCustomerId, 0, MovesPlanType, ExcludeNewlyAddedPlan) Then
        Return True
      End If

      Return ExistsInDatabase(MasterCustomerId, SubCustomerId, 0, MovesPlanType)
    End Function

    Public Overrides Function Save() As Boolean
      ' Cleared so a relationship collection loaded by an earlier Save is not reused or saved
      ' again with this one.
      oRelationships = Nothing
      For Each plan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan In Me
        If plan.ObjectState = Enumerations.BusinessObjectState.Modified Then
          ' Acts only when the stored primary contact was DBNull or differs from the current
          ' value; for example, an original contact C1 changed to C2 ends C1's links and links C2,
          ' while an unchanged contact does nothing.
          If plan.SourceRow("PRIMARY_CONTACT_MAST_CUST_ID", DataRowVersion.Original) Is DBNull.Value OrElse
            plan.SourceRow("PRIMARY_CONTACT_MAST_CUST_ID", DataRowVersion.Original) <> plan.PrimaryContactMasterCustomerId Then
            ' A DBNull or empty original contact means there is no earlier link to end, so only
            ' the new-relationship step below runs.
            If Not plan.SourceRow("PRIMARY_CONTACT_MAST_CUST_ID", DataRowVersion.Original) Is DBNull.Value AndAlso
             CStr(plan.SourceRow("PRIMARY_CONTACT_MAST_CUST_ID", DataRowVersion.Original)).Length > 0 Then
              SetPrimaryContactEndDate(plan, CStr(plan.SourceRow("PRIMARY_CONTACT_MAST_CUST_ID", DataRowVersion.Original)),
                                       CInt(plan.SourceRow("PRIMARY_CONTACT_SUB_CUST_ID", DataRowVersion.Original)))
            End If

            ' Clearing the contact only ends the old links; a pair is created only for a non-empty
            ' contact with no active prospect-to-contact relationship, which prevents duplicates
            ' when a contact is set again.
            If plan.PrimaryContactMasterCustomerId IsNot Nothing AndAlso
               plan.PrimaryContactMasterCustomerId.Length > 0 AndAlso
               Not IsRelationshipExist(plan) Then
              CreateNewRelationship(plan)
            End If
          End If
        End If
      Next

      ' Relationship end dates are persisted only after the plans save successfully; if the base
      ' save fails, oRelationships is not saved and False is returned.
      If MyBase.Save Then
        If oRelationships IsNot Nothing AndAlso oRelationships.IsDirty Then
          oRelationships.Save()
        End If

        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Searches the loaded items with FindAll on prospect, organization and unit, adding the
    ''' template id only when it is positive and the plan type only when it is non-empty.
    ''' </summary>
    Private Function ExistsInCollection(ByVal MasterCustomerId As String,
                                        ByVal SubCustomerId As Integer,
                                        ByVal FundRaisingMovesPlanTemplateId As Long,
                                        ByVal MovesPlanType As String,
                                        ByVal ExcludeNewlyAddedPlan As Boolean) As Boolean
      Dim filterCriteria As New Collections.Specialized.ListDictionary

      filterCriteria.Add("MasterCustomerId", MasterCustomerId)
      filterCriteria.Add("SubCustomerId", SubCustomerId)

      If FundRaisingMovesPlanTemplateId > 0 Then
        filterCriteria.Add("FundRaisingMovesPlanTemplateId", FundRaisingMovesPlanTemplateId)
      End If

      If MovesPlanType.Length > 0 Then
        filterCriteria.Add("MovesPlanType", MovesPlanType)
      End If

      filterCriteria.Add("OrganizationId", Me.BusinessContext.OrgId)
      filterCriteria.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)

      Dim foundObjects() As CALNENIX.API.Core.IBusinessObject = FindAll(filterCriteria)

      ' With ExcludeNewlyAddedPlan, a lone match that is a new object is taken to be the plan
      ' being checked, so it does not count; two matches, or a single saved match, still return
      ' True.
      If ExcludeNewlyAddedPlan AndAlso foundObjects.Length = 1 AndAlso foundObjects(0).IsNewObjectFlag Then
        Return False
      Else
        Return foundObjects.Length > 0
      End If

    End Function

    ''' <summary>
    ''' Builds a SELECT 1 query on FND_PROSPECT_MOVES_PLAN with the same optional template and type
    ''' conditions as ExistsInCollection, quoting string values through QuoteString and restricting
    ''' rows to the business context's organization and unit.
    ''' </summary>
    Private Function ExistsInDatabase(MasterCustomerId As String, SubCustomerId As Integer, FundRaisingMovesPlanTemplateId As Long, MovesPlanType As String) As Boolean
      Dim rawSQL As New System.Text.StringBuilder

      With rawSQL
        .Append("SELECT 1 FROM FND_PROSPECT_MOVES_PLAN WHERE MASTER_CUSTOMER_ID= ")
        .Append(CALNENIX.Common.Functions.QuoteString(MasterCustomerId))
        .Append(" AND SUB_CUSTOMER_ID= ")
        .Append(SubCustomerId.ToString)

        If FundRaisingMovesPlanTemplateId > 0 Then
          .Append(" AND FND_MOVES_PLAN_TEMPLATE_ID = ")
          .Append(FundRaisingMovesPlanTemplateId)
        End If

        If MovesPlanType.Length > 0 Then
          .Append(" AND MOVES_PLAN_TYPE = ")
          .Append(CALNENIX.Common.Functions.QuoteString(MovesPlanType))
        End If

        .Append(" AND ORG_ID = ")
        .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
        .Append(" AND ORG_UNIT_ID = ")
        .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))

      End With

      ' Runs the query through App.GetData as a single request named T1 and unpacks the result set
      ' into a DataSet.
      Dim resultSet As CALNENIX.Interfaces.IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", rawSQL.ToString, Nothing))
      Dim data As DataSet = resultSet.Unpack()
      ' True when the query returns one or more rows.
      Return data IsNot Nothing AndAlso data.Tables.Count = 1 And data.Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Ends, as of today, the active relationships that tie the plan's prospect to its former
    ''' primary contact in both directions, by setting EndDate on the matching records in
    ''' oRelationships; Save persists them later.
    ''' </summary>
    Private Sub SetPrimaryContactEndDate(ByVal plan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan,
                                         ByVal originalContactMasterCustomerId As String,
                                         ByVal originalContactSubCustomerId As Integer)

      ' If another moves plan of the same fundraising customer still names the former contact,
      ' that relationship is still in use, so nothing is end-dated.
      For Each afplan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan In plan.FundRaisingCustomer.MovePlans
        If afplan.PrimaryContactMasterCustomerId = originalContactMasterCustomerId AndAlso
           afplan.PrimaryContactSubCustomerId = originalContactSubCustomerId AndAlso
           afplan.FundRaisingProspectMovesPlanId <> plan.FundRaisingProspectMovesPlanId Then
          Return
        End If

      Next

      ' Loads fundraising relationships with no end date or one after today, once per save. The
      ' collection is kept in oRelationships so Save can persist the end dates.
      If oRelationships Is Nothing Then
        oRelationships = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationships")
        oRelationships.Filter.Add("RelationshipType", "Fundraising")
        oRelationships.Filter.Add(New CALNENIX.API.Core.FilterItem("End_Date is null or End_Date > '" & InvariantDateFormat(App.ServerDateTime.Date) & "'"))
        oRelationships.Fill()
      End If

      ' Two directions match: the prospect's record coded Moves Plan Prospect with reciprocal
      ' Primary Contact that points at the old contact, and the contact's mirror record that
      ' points back at the prospect.
      For Each foundRelation As CALNENIX.API.CustomerInfo.ICustomerRelationship In oRelationships
        If foundRelation.MasterCustomerId = plan.MasterCustomerId AndAlso
           foundRelation.SubCustomerId = plan.SubCustomerId AndAlso
           foundRelation.RelationshipCodeString = "Moves Plan Prospect" AndAlso
           foundRelation.ReciprocalCodeString = "Primary Contact" AndAlso
           foundRelation.RelatedMasterCustomerId = originalContactMasterCustomerId AndAlso
           foundRelation.RelatedSubCustomerId = originalContactSubCustomerId Then
          foundRelation.EndDate = App.ServerDateTime.Date
        ElseIf foundRelation.MasterCustomerId = originalContactMasterCustomerId AndAlso
               foundRelation.SubCustomerId = originalContactSubCustomerId AndAlso
             foundRelation.RelationshipCodeString = "Primary Contact" AndAlso
             foundRelation.ReciprocalCodeString = "Moves Plan Prospect" AndAlso
             foundRelation.RelatedMasterCustomerId = plan.MasterCustomerId AndAlso
             foundRelation.RelatedSubCustomerId = plan.SubCustomerId Then
          foundRelation.EndDate = App.ServerDateTime.Date
        End If
      Next

    End Sub

    ''' <summary>
    ''' Loads a fresh relationship collection on every call, filtered to the prospect-to-contact
    ''' direction of a fundraising link with the plan's current primary contact; only records with
    ''' no end date or an end date after today count.
    ''' </summary>
    Private Function IsRelationshipExist(ByVal plan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan) As Boolean
      Dim relationship As CALNENIX.API.CustomerInfo.ICustomerRelationships = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo,
                                                                                           "CustomerRelationships")

      relationship.Filter.Add("MasterCustomerId", plan.MasterCustomerId)
      relationship.Filter.Add("SubCustomerId", CStr(plan.SubCustomerId))
      relationship.Filter.Add("RelationshipType", "Fundraising")
      relationship.Filter.Add("RelationshipCode", "Moves Plan Prospect")
      relationship.Filter.Add("ReciprocalCode", "Primary Contact")
      relationship.Filter.Add("Related_Master_Customer_ID", plan.PrimaryContactMasterCustomerId)
      relationship.Filter.Add("Related_Sub_Customer_ID", CStr(plan.PrimaryContactSubCustomerId))
      ' Same active-date condition used when oRelationships is loaded in SetPrimaryContactEndDate.
      relationship.Filter.Add(New CALNENIX.API.Core.FilterItem("End_Date is null or End_Date > '" & InvariantDateFormat(App.ServerDateTime.Date) & "'"))

      relationship.Fill()

      Return relationship.Count > 0
    End Function

    ''' <summary>
    ''' Adds a reciprocal pair of fundraising relationships, both beginning today, to the prospect's
    ''' relationship collection: prospect to contact coded Moves Plan Prospect with reciprocal
    ''' Primary Contact, and contact to prospect with the codes swapped.
    ''' </summary>
    Private Sub CreateNewRelationship(ByVal plan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
      Dim prospectRelationship As CALNENIX.API.CustomerInfo.ICustomerRelationship = plan.CustomerInfo.Relationships.AddNew
      Dim contactRelationship As CALNENIX.API.CustomerInfo.ICustomerRelationship

      With prospectRelationship
        .MasterCustomerId = plan.MasterCustomerId
        .SubCustomerId = plan.SubCustomerId
        .RelatedMasterCustomerId = plan.PrimaryContactMasterCustomerId
        .RelatedSubCustomerId = plan.PrimaryContactSubCustomerId
        ' Each code value is looked up by its text in that property's code list.
        .RelationshipType = .RelationshipType.List("Fundraising").ToCodeObject
        .RelationshipCode = .RelationshipCode.List("Moves Plan Prospect").ToCodeObject
        .ReciprocalCode = .ReciprocalCode.List("Primary Contact").ToCodeObject
        .BeginDate = App.ServerDateTime.Date
        .PrimaryContactFlag = False
      End With

      contactRelationship = plan.CustomerInfo.Relationships.AddNew

      With contactRelationship
        ' The mirror record is flagged as automatically created; PrimaryContactFlag stays False on
        ' both records.
        .IsEntryAutoCreated = True
        .MasterCustomerId = plan.PrimaryContactMasterCustomerId
        .SubCustomerId = plan.PrimaryContactSubCustomerId
        .RelatedMasterCustomerId = plan.MasterCustomerId
        .RelatedSubCustomerId = plan.SubCustomerId
        .RelationshipType = .RelationshipType.List("Fundraising").ToCodeObject
        .RelationshipCode = .RelationshipCode.List("Primary Contact").ToCodeObject
        .ReciprocalCode = .ReciprocalCode.List("Moves Plan Prospect").ToCodeObject
        .BeginDate = App.ServerDateTime.Date
        .PrimaryContactFlag = False
      End With

      ' Cross-links the two records through ReciprocalId, so each points at the other's
      ' CustomerRelationshipId; this needs both records to exist first.
      contactRelationship.ReciprocalId = prospectRelationship.CustomerRelationshipId
      prospectRelationship.ReciprocalId = contactRelationship.CustomerRelationshipId

    End Sub

  End Class

End Namespace
