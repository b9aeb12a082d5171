Imports CALNENIX.API.Core

Namespace FundRaisingInfo
    ''' <summary>
    ''' Appeal business object. It checks the date order and the campaign, locks the tribute fields
    ''' until a tribute type is chosen, and refuses deletion while other tables still reference the
    ''' appeal code.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingAppeal
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAppeal

#Region " Constructors "

        ''' <summary>
        ''' Deserialize a <see cref="FundRaisingAppeal">FundRaisingAppeal</see> instance.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppeal">FundRaisingAppeal</see> without a collection.
        ''' </summary>
        ''' <remarks>This should only be used when creating an independently-tracked child object.</remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        '''  Creates a new instance of <see cref="FundRaisingAppeal">FundRaisingAppeal</see> 
        ''' </summary>
        ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">collection</see> containing the object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new instance of <see cref="FundRaisingAppeal">FundRaisingAppeal</see> 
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

#Region " Validation Rules "
        ''' <summary>
        ''' Add a validation for end date must not to be earlier than begin date
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The issue is raised only when an end date is set and the begin date is either unset
            ' or later than it. For example, begin on day 10 and end on day 1 is flagged. No end
            ' date at all always passes.
            Dim test As Boolean = (EndDate = Date.MinValue) OrElse (BeginDate <> Date.MinValue AndAlso BeginDate <= EndDate)
            InvalidStartDateIssue.Assert(Not test, Me)
        End Sub

#End Region

#Region " Properties "
        ''' <summary>
        ''' Override to handle collapsing in tribute to/primary contact fields for FundRaisingAppealExplorer.ascx
        ''' </summary>
        ''' <remarks>
        ''' Note that this handling is BEFORE the rule setting of the property the method name alludes to,
        ''' so the rule handling for InvalidTributeTypeCodeIssue is still done.
        ''' </remarks>
        Public Overrides Property TributeTypeCode() As Core.ICode
            Get
                Return MyBase.TributeTypeCode
            End Get
            Set(value As Core.ICode)
                ' The base value is stored first so that TributeTypeCodeString below reflects the
                ' new code.
                MyBase.TributeTypeCode = value
                ' Removing the tribute type wipes every in-tribute and primary-contact value, so
                ' no orphan tribute data stays behind.
                If String.IsNullOrEmpty(TributeTypeCodeString) Then
                    ClearTributeAttributes()
                End If
                ' The field locks must be recomputed after the clear, so they match the now-empty
                ' or newly set tribute type.
                SetReadOnly()
                ' A description is only allowed together with a tribute type. The check repeats
                ' here because changing the type can make an existing description invalid.
                Dim test As Boolean = TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0
                InvalidInTributeToDescriptionIssue.Assert(test, Me)
            End Set
        End Property

        Public Overrides Property InTributeToDescription() As String
            Get
                Return MyBase.InTributeToDescription
            End Get
            Set(value As String)
                MyBase.InTributeToDescription = value
                ' This is the same rule as in the TributeTypeCode setter, re-checked from the
                ' description side.
                Dim test As Boolean = TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0
                InvalidInTributeToDescriptionIssue.Assert(test, Me)
            End Set
        End Property

#Region " Primary Contact Properties "
        ''' <summary>
        ''' Override to handle primary address type setting in FundRaisingAppealExplorer.ascx
        ''' </summary>
        Public Overrides Property TributePrimaryContactMasterCustomer() As String
            Get
                Return MyBase.TributePrimaryContactMasterCustomer
            End Get
            Set(value As String)
                MyBase.TributePrimaryContactMasterCustomer = value
                ' A new contact master may point at a different customer, so the address id and
                ' type are re-derived from that customer's primary address.
                SetPrimaryAddressForContact()
            End Set
        End Property

        ''' <summary>
        ''' Override to handle setting primary address type and setting read only for address id in FundRaisingAppealExplorer.ascx
        ''' </summary>
        Public Overrides Property TributePrimaryContactSubCustomer() As Integer
            Get
                Return MyBase.TributePrimaryContactSubCustomer
            End Get
            Set(value As Integer)
                MyBase.TributePrimaryContactSubCustomer = value
                ' The address is only copied when both master and sub customer match the primary
                ' address, so this is re-derived on every sub customer change.
                SetPrimaryAddressForContact()
            End Set
        End Property


#End Region

#Region " Campaign Property "
        Public Overrides Property Campaign() As String
            Get
                Return MyBase.Campaign
            End Get
            Set(value As String)
                MyBase.Campaign = value
                ' This is checked on every assignment. An empty campaign never raises the issue.
                InvalidCampaignIssue.Assert(Not IsValidCampaign(), Me)
            End Set
        End Property
#End Region

#End Region

#Region "Methods"
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded records get their field locks from the stored tribute type, because loading
            ' does not run the property setters above.
            SetReadOnly()
        End Sub


        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' New records start with the tribute fields locked, because no tribute type is set
            ' yet.
            SetReadOnly()
        End Sub
#End Region

        ''' <summary>
        ''' Makes additional check to see Appeal can be deleted while its already marked for delete.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' New objects skip the table lookups, because nothing can reference an appeal that
                ' has not been saved.
                If Not MyBase.CanDelete OrElse (Not IsNewObjectFlag AndAlso IsDetailExists()) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Sets primary address for the current contact.
        ''' </summary>
        Private Sub SetPrimaryAddressForContact()
            ' Without contact info or a primary address, the address id and type are cleared
            ' rather than left pointing at a previous contact.
            If TributePrimaryContactCustomerInfo IsNot Nothing AndAlso TributePrimaryContactCustomerInfo.PrimaryAddress IsNot Nothing Then
                ' The primary address is only applied when it belongs to the same master and sub
                ' customer currently entered.
                If TributePrimaryContactMasterCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.MasterCustomerId AndAlso TributePrimaryContactSubCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.SubCustomerId Then
                    ' Values are written only when they differ, so an unchanged address does not
                    ' mark the record changed.
                    If TributePrimaryContactAddressId <> TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressId OrElse TributePrimaryContactAddressTypeCodeString <> TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCodeString Then
                        TributePrimaryContactAddressId = TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressId
                        TributePrimaryContactAddressTypeCode = TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCode
                    End If
                End If
            Else
                Me.SetNull("TributePrimaryContactAddressId")
                TributePrimaryContactAddressTypeCode = New CALNENIX.API.Core.Code
            End If
            ' This runs on every path, so the address fields unlock as soon as a contact master
            ' customer is present.
            SetAddressIDReadOnly()
        End Sub

        ''' <summary>
        '''  Sets ReadOnly flag for PrimaryAddress and Primary Contact Fields.
        ''' </summary>
        Private Sub SetReadOnly()
            ' All in-tribute and contact fields stay read-only until a tribute type is chosen.
            Dim readOnlyFlag As Boolean = String.IsNullOrEmpty(TributeTypeCodeString)
            [ReadOnly]("InTributeToMasterCustomer") = readOnlyFlag
            [ReadOnly]("InTributeToSubCustomer") = readOnlyFlag
            [ReadOnly]("TributePrimaryContactMasterCustomer") = readOnlyFlag
            [ReadOnly]("TributePrimaryContactSubCustomer") = readOnlyFlag
            SetAddressIDReadOnly()
        End Sub

        ''' <summary>
        ''' Sets readonly property of Address Id,Address Type.
        ''' </summary>
        Private Sub SetAddressIDReadOnly()
            ' Address id and address type are editable only after a primary contact master
            ' customer is entered.
            [ReadOnly]("TributePrimaryContactAddressId") = TributePrimaryContactMasterCustomer.Length = 0
            [ReadOnly]("TributePrimaryContactAddressTypeCode") = TributePrimaryContactMasterCustomer.Length = 0
        End Sub

        ''' <summary>
        ''' Determine if campaign is valid
        ''' </summary>
        Private Function IsValidCampaign() As Boolean
            If String.IsNullOrEmpty(Campaign) Then
                'empty campaign value is always valid
                Return True
            Else
                'campaign must exist in the table CMS_CAMPAIGN as a valid campaign that has not ended.
                If CampaignInfo Is Nothing Then
                    Return False
                End If
                ' Date.MinValue means the campaign has no end date, and it then stays valid
                ' indefinitely.
                If CampaignInfo.EndDate > Date.MinValue Then
                    ' The comparison uses the server date with a strict less-than, so a campaign
                    ' ending today is still accepted.
                    If CampaignInfo.EndDate < [Global].App.ServerDateTime.Date Then Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        '''  Checks if any related objects exists. If any objects exists then Delete should not be allowed.
        ''' </summary>
        ''' <remarks>
        ''' Other Appeal-related tables are supposed to be auto-checked by Entity Manager. They are omitted here as they are
        ''' taking too long to run EM. See E-04430 
        ''' </remarks>
        Private Function IsDetailExists() As Boolean
            Dim org_id As String = BusinessContext.OrgId
            Dim org_unit_id As String = BusinessContext.OrgUnitId
            ' The three lookups run in sequence, and a later query runs only when the earlier ones
            ' found nothing. Any hit returns True and blocks deletion.
            If Not FundRaisingCommon.IsRecordExist(org_id, _
                                                   org_unit_id, _
                                                    {"FND_APPEAL_ACTIVITY", "FND_APPEAL_PREMIUM", "FND_CREDIT", "FND_EXPENSE", "FND_PLANNED_GIVING", "FND_PROPOSAL", "FND630_PROCESSED", "MKT_MAIL_MASTER", "MKT800_FND_APPEAL_ACTIVITY", "PRODUCT", "ORDER_DETAIL"}, _
                                                    "APPEAL", _
                                                    Appeal, _
                                                    True _
                                                  ) Then
                ' RATE_STRUCTURE_DEFAULT stores the appeal under the column FND_APPEAL rather than
                ' APPEAL, so it needs its own call.
                If Not FundRaisingCommon.IsRecordExist(BusinessContext.OrgId,
                                                        BusinessContext.OrgUnitId,
                                                        "RATE_STRUCTURE_DEFAULT",
                                                        "FND_APPEAL",
                                                        Appeal,
                                                        True) Then
                    If Not FundRaisingCommon.IsRecordExist(BusinessContext.OrgId,
                                                             BusinessContext.OrgUnitId,
                                                             "FND700_ESTIMATE",
                                                             "APPEAL",
                                                             Appeal,
                                                             False) Then
                        Return False
                    End If
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Clear  value of tribute type attributes
        ''' </summary>
        Private Sub ClearTributeAttributes()
            ' Each field is nulled only when it holds a value, which avoids flagging unchanged
            ' fields as modified.
            If Not String.IsNullOrEmpty(InTributeToDescription) Then
                Me.SetNull("InTributeToDescription")
            End If
            If Not String.IsNullOrEmpty(InTributeToMasterCustomer) Then
                Me.SetNull("InTributeToMasterCustomer")
            End If
            If InTributeToSubCustomer <> 0 Then
                InTributeToSubCustomer = 0
            End If
            If Not String.IsNullOrEmpty(TributePrimaryContactMasterCustomer) Then
                Me.SetNull("TributePrimaryContactMasterCustomer")
            End If
            If TributePrimaryContactSubCustomer <> 0 Then
                TributePrimaryContactSubCustomer = 0
            End If
            If TributePrimaryContactAddressId <> 0 Then
                Me.SetNull("TributePrimaryContactAddressId")
            End If
            If Not String.IsNullOrEmpty(TributePrimaryContactAddressTypeCodeString) Then
                TributePrimaryContactAddressTypeCode = New CALNENIX.API.Core.Code()
            End If
        End Sub

    End Class
End Namespace
