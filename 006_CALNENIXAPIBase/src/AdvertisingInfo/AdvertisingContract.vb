Imports System.Collections.Specialized
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AdvertisingInfo
Namespace AdvertisingInfo


  ''' <summary>
  ''' Contract business object layered on the generated base class. Setting customer, agency or
  ''' status fields can raise confirmation issues. The answers are kept in transient flags, and
  ''' GetCommands turns those flags into extra database updates on the next save.
  ''' </summary>
  <Serializable()> _
  Public Class AdvertisingContract
    Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingContract

#Region "Transient Property"
    ''' <summary>
    ''' These flags are not persisted. The confirmation prompts set them, and GetCommands consumes
    ''' them and clears each one.
    ''' </summary>
    Private _CancelUnInvoicedUnfullfilledOrderLines As Boolean = False
    Private _ChangeAgencyonUninvoicedOrders As Boolean = False
    Private _UpdatePrimaryAgency As Boolean = False
    Private _ActivateAgency As Boolean = False
    Private _AutoGeneratableMediaList As IAdvertisingMediaList = Nothing
    Private _UpdateContractForPrimaryAgency As Boolean = False
    Private _UpdateOrderMasterForPrimaryAgency As Boolean = False
    Private _UpdateUninvoicedInsertionOrder As Boolean = False
    Private _MakeAgencyAsAdvertiserAgency As Boolean = False
    ''' <summary>
    ''' Totals filled from usp_CalculateAdvContractProperties in OnFillComplete. They stay 0 until
    ''' filled.
    ''' </summary>
    Private _ContractValueInvoiced As Double = 0
    Private _CalculatedEarnedPages As Double = 0
    Private _ContractValueUninvoiced As Double = 0
    Private _TotalContractValue As Double = 0
    Private _CalculatedActualFrequency As Double = 0
    Private _TotalContractReceipts As Double = 0
    Private _TotalContractScheduleReceipts As Double = 0
    Private _NetContractReceipts As Double = 0
    Private _TotalContractBalance As Double = 0
    Private _LinkContractIdUpdate As Boolean = False
    Private _UpdateDesignatedPrimaryContractFlag As Boolean = False

    Private _oContractPurchaseAnalysis As IPurchaseAnalysis = Nothing


#End Region

    ''' <summary>
    ''' the main canstructer of businessobject
    ''' </summary>
    ''' <param name="info">serializaion info</param>
    ''' <param name="context">stream context</param>
    ''' <remarks></remarks>
    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' constructor that takes in a collection
    ''' </summary>
    ''' <param name="Container">reference to interface for colleciton object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal [Container] As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' constructor that takes in a container and data row
    ''' </summary>
    ''' <param name="Container">interface for container object</param>
    ''' <param name="Row">datarow populating this object</param>
    Public Sub New(ByVal [Container] As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New([Container], Row)
    End Sub
    ''' <summary>
    ''' contstructor that takes a schema definition
    ''' </summary>
    ''' <param name="Schema"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal [Schema] As ISchema)
      MyBase.New([Schema])
    End Sub
#Region "OverriddenProperties"
    Public Overrides Property AdvertiserMasterCustomerId() As String
      Get
        Return MyBase.AdvertiserMasterCustomerId
      End Get
      Set(ByVal Value As String)
        ' Changing the master id resets the sub id to 0. The sub setter ignores 0, so
        ' OnChangeAdvertiserCustomer runs once here, and once more when a positive sub id is set.
        MyBase.AdvertiserMasterCustomerId = Value
        If Not [ReadOnly]("AdvertiserMasterCustomerId") Then
          Me.AdvertiserSubCustomerId = 0
          OnChangeAdvertiserCustomer()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Advertiser Id is set to 0 in case of invalid customer 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AdvertiserSubCustomerId() As Integer
      Get
        Return MyBase.AdvertiserSubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.AdvertiserSubCustomerId = Value
        If Me.AdvertiserMasterCustomerId.Length > 0 AndAlso Value > 0 Then
          If Not [ReadOnly]("AdvertiserSubCustomerId") Then
            OnChangeAdvertiserCustomer()
          End If
        End If
      End Set
    End Property
    ''' <summary>
    ''' set the bill customer master customer id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property BillMasterCustomerId() As String
      Get
        Return MyBase.BillMasterCustomerId
      End Get
      Set(ByVal Value As String)
        MyBase.BillMasterCustomerId = Value
        If Not [ReadOnly]("BillMasterCustomerId") Then
          Me.BillSubCustomerId = 0
          OnChangeBillCustomer()
        End If
      End Set
    End Property
    ''' <summary>
    ''' set the bill customer sub customer id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property BillSubCustomerId() As Integer
      Get
        Return MyBase.BillSubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.BillSubCustomerId = Value
        If Me.BillMasterCustomerId.Length > 0 AndAlso Value > 0 Then
          If Not [ReadOnly]("BillSubCustomerId") Then
            OnChangeBillCustomer()
          End If
        End If
      End Set
    End Property
    ''' <summary>
    ''' Overrides the base propertyy Agency customer id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AgencyMasterCustomerId() As String
      Get
        Return MyBase.AgencyMasterCustomerId
      End Get
      Set(ByVal Value As String)
        MyBase.AgencyMasterCustomerId = Value
        ' This setter has no ReadOnly check. Setting the sub id to 0 does not trigger
        ' OnChangeAgencyCustomer a second time, because the sub setter ignores 0.
        Me.AgencySubCustomerId = 0
        OnChangeAgencyCustomer()
      End Set
    End Property
    ''' <summary>
    ''' Overrides the agency subcustomer Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AgencySubCustomerId() As Integer
      Get
        Return MyBase.AgencySubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.AgencySubCustomerId = Value
        If Me.AgencyMasterCustomerId.Length > 0 Then
          If Not Me.AgencySubCustomerId = 0 Then
            OnChangeAgencyCustomer()
          End If
        End If
      End Set
    End Property
    Public Overrides Property RateCode() As ICode
      Get
        Return MyBase.RateCode
      End Get
      Set(ByVal Value As ICode)
        MyBase.RateCode = Value
        If Not [ReadOnly]("RateCode") Then
          ' FrequencyCommitment comes from Option1 of the ADV/RATE code. A missing code, or an
          ' empty option, gives 0.
          Dim orateCode As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("ADV", "RATE", RateCodeString)
          ' The read-only lock is lifted only for this assignment and then restored, so users
          ' cannot edit the value directly.
          [ReadOnly]("FrequencyCommitment") = False
          If Not orateCode Is Nothing AndAlso Not String.IsNullOrEmpty(orateCode.Option1) Then
            FrequencyCommitment = CDec(orateCode.Option1)
          Else
            FrequencyCommitment = 0
          End If
          [ReadOnly]("FrequencyCommitment") = True
        End If
      End Set
    End Property
    Public Overrides Property ContractBillAddressId() As Long
      Get
        Return MyBase.ContractBillAddressId
      End Get
      Set(ByVal Value As Long)
        MyBase.ContractBillAddressId = Value
        Dim InvalidAddress As Boolean = False
        Dim oAddress As API.CustomerInfo.ICustomerAddressDetail = Nothing
        If Me.ContractBillAddressId > 0 Then
          ' Zero means no address and is valid. A positive id that matches no non-BAD address of
          ' the bill customer raises InvalidContractBillAddressIssue.
          oAddress = GetNotBadAddress(Me.ContractBillAddressId)
        End If
        InvalidAddress = (Me.ContractBillAddressId > 0) AndAlso (oAddress Is Nothing)
        InvalidContractBillAddressIssue.Assert(InvalidAddress, Me)
      End Set
    End Property
    Public Overrides Property EffectiveDate() As Date
      Get
        Return MyBase.EffectiveDate
      End Get
      Set(ByVal Value As Date)
        ' The expiration date always follows the effective date and overwrites any earlier value.
        ' The 1st of a month gives the last day of the month before, one year later. 29 February
        ' gives 27 February of the next year.
        MyBase.EffectiveDate = Value
        ' Expiration date should be 364 days (effective_date + 364days) 
        Me.ExpirationDate = Me.EffectiveDate.AddYears(1).AddDays(-1)
      End Set
    End Property
    Public Overrides Property LinkedToContractId() As Long
      Get
        Return MyBase.LinkedToContractId
      End Get
      Set(ByVal Value As Long)
        ' Set again on every assignment, so a rejected link never marks a parent as primary.
        _UpdateDesignatedPrimaryContractFlag = False
        ' A positive id is accepted only if the target contract exists and is not itself linked.
        ' Groups stay one level deep. Zero is always accepted and clears the link.
        If Value > 0 AndAlso Not IsCanLinkToParentGroup(Value) Then
          PrimaryContractIsInvalid.Assert(True, Me)
        Else
          PrimaryContractIsInvalid.Assert(False, Me)
          MyBase.LinkedToContractId = Value
          ' The parent is marked as primary only when linking, never when clearing to 0.
          _UpdateDesignatedPrimaryContractFlag = (Value > 0)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Overriding CanDelete so that a contract having orders cannot be deleted.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property CanDelete() As Boolean
      Get

        Dim bHasOrders As Boolean = False

        ' This runs a database query each time the property is read. Any order on the contract
        ' blocks deletion.
        bHasOrders = AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_MASTER", "ADV_CONTRACT_ID", Me.ContractId.ToString)

        If Not MyBase.CanDelete OrElse bHasOrders Then Return False
        Return True
      End Get
    End Property
    Public Overrides Property ContractStatusCode() As ICode
      Get
        Return MyBase.ContractStatusCode
      End Get
      Set(ByVal Value As ICode)
        Dim sPreviousValue As String = MyBase.ContractStatusCodeString
        Dim bActivateContract As Boolean = False
        Dim bCancelContract As Boolean = False
        Dim bSetContractStatus As Boolean = False
        _CancelUnInvoicedUnfullfilledOrderLines = False
        ' The new value is stored before the checks below. If the change is not accepted, the
        ' previous code is put back further down.
        MyBase.ContractStatusCode = Value
        ' CancelContract runs only because of short-circuit evaluation. The prompt is raised only
        ' for an existing contract whose code starts with CANCEL and differs from the previous
        ' code.
        bCancelContract = Value.Code.StartsWith("CANCEL") AndAlso Not IsNewObjectFlag AndAlso Not Common.Utilities.StringsEqual(Value.Code, sPreviousValue) AndAlso CancelContract()
        ' Activation is checked only for an existing contract. Unlike cancel, it is checked even
        ' when the code is already ACTIVE.
        bActivateContract = Common.Utilities.StringsEqual(Value.Code, "ACTIVE") AndAlso Not Me.IsNewObjectFlag AndAlso CanContractbeActivated()
        ' The status is accepted for new contracts and for any code that is neither CANCEL nor
        ' ACTIVE. CANCEL and ACTIVE need the matching confirmation to pass. The status date
        ' changes only when the status is accepted.
        bSetContractStatus = Me.IsNewObjectFlag OrElse Not (Value.Code.StartsWith("CANCEL") OrElse Common.Utilities.StringsEqual(Value.Code, "ACTIVE")) OrElse (bCancelContract OrElse bActivateContract)
        If bSetContractStatus Then
          MyBase.ContractStatusCode = Value
          ' The date is unlocked only for this write and locked again afterwards.
          [ReadOnly]("ContractStatusDate") = False
          ContractStatusDate = Global.App.ServerDateTime.Date
          [ReadOnly]("ContractStatusDate") = True
        Else
          ' When the change is rejected, the status reverts to the code held before this setter
          ' ran, and the status date is left unchanged.
          MyBase.ContractStatusCode = MyBase.ContractStatusCode.List(sPreviousValue).ToCodeObject()
        End If
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Property to get the Agency Name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AgencyName() As String
      Get
        ' Empty when no agency customer is loaded.
        Dim sAgencyName As String = ""
        If Not Me.AgencyCustomerInfo Is Nothing Then
          sAgencyName = Me.AgencyCustomerInfo.LabelName
        End If
        Return sAgencyName
      End Get
    End Property
    ''' <summary>
    ''' Property to get the Advertiser name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AdvertiserName() As String
      Get
        Dim sAdvertiserName As String = ""
        If Not Me.AdvertiserCustomerInfo Is Nothing Then
          sAdvertiserName = Me.AdvertiserCustomerInfo.LabelName
        End If
        Return sAdvertiserName
      End Get
    End Property
    ''' <summary>
    ''' FrequencyCommitment is same as of Advertiser Commitment Quantity
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property FrequencyCommitment() As Decimal
      Get
        Return MyBase.FrequencyCommitment
      End Get
      Set(ByVal Value As Decimal)
        MyBase.FrequencyCommitment = Value
        ' The advertiser commitment quantity always mirrors the frequency commitment.
        Me.AdvertiserCommitmentQty = Me.FrequencyCommitment
      End Set
    End Property
    Public Overrides ReadOnly Property ContractPurchaseAnalysis() As IPurchaseAnalysis
      Get
        ' Built once on first access with the ContractId of that moment. A later change of
        ' ContractId does not rebuild it.
        If _oContractPurchaseAnalysis Is Nothing Then
          _oContractPurchaseAnalysis = New PurchaseAnalysis(ContractId)
        End If
        Return (_oContractPurchaseAnalysis)
      End Get
    End Property

    Public Overrides Property MakeBillCustomerAsAgencyCustomer() As Boolean
      Get
        Return MyBase.MakeBillCustomerAsAgencyCustomer
      End Get
      Set(ByVal Value As Boolean)
        MyBase.MakeBillCustomerAsAgencyCustomer = Value
        If Value Then
          ' Going through the agency setters means this raises the same agency prompts as a manual
          ' change.
          AgencyMasterCustomerId = BillMasterCustomerId
          AgencySubCustomerId = BillSubCustomerId
        End If
      End Set
    End Property
    Public Overrides ReadOnly Property CalculatedEarnedPages() As Double
      Get
        Return Me._CalculatedEarnedPages
      End Get
    End Property
    Public Overrides ReadOnly Property ContractValueInvoiced() As Double
      Get
        Return Me._ContractValueInvoiced
      End Get
    End Property
    Public Overrides ReadOnly Property ContractValueUninvoiced() As Double
      Get
        Return Me._ContractValueUninvoiced
      End Get
    End Property
    Public Overrides ReadOnly Property TotalContractValue() As Double
      Get
        Return Me._TotalContractValue
      End Get
    End Property
    Public Overrides ReadOnly Property CalculatedActualFrequency() As Double
      Get
        Return Me._CalculatedActualFrequency
      End Get
    End Property
    Public Overrides ReadOnly Property TotalContractReceipts() As Double
      Get
        Return Me._TotalContractReceipts
      End Get
    End Property
    Public Overrides ReadOnly Property TotalContractScheduleReceipts() As Double
      Get
        Return Me._TotalContractScheduleReceipts
      End Get
    End Property
    Public Overrides ReadOnly Property NetContractReceipts() As Double
      Get
        Return Me._NetContractReceipts
      End Get
    End Property
    Public Overrides ReadOnly Property TotalContractBalance() As Double
      Get
        Return Me._TotalContractBalance
      End Get
    End Property

#Region "OverriddenMethod"
    ''' <summary>
    ''' Overriding BuildRow method 
    ''' to set the expiration date
    ''' which is effective_date + 364 days of effective date.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub BuildRow()
      ' The expiration date is computed after the base row is built, so it follows the default
      ' effective date.
      MyBase.BuildRow()
      ' Expiration date should be 364 days (effective_date + 364days) 
      Me.ExpirationDate = Me.EffectiveDate.AddYears(1).AddDays(-1)
      'Making some controls as Read only
      SetReadOnlyFields()
      'Auto creating that medialist which have Auto flag as Y.
      AutoCreateMediaList()
    End Sub
    ''' <summary>
    ''' ovrriding onFillComplete method to set the read only fields.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      ' Calling SetReadOnlyFields method to make some controls as Read only
      SetReadOnlyFields()
      'Filling order related transient property values 
      FillOrderRelatedTransientPropertyValue()
    End Sub
    ''' <summary>
    ''' this method validate whether the advertiser and bill customer is Active or Not
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Validate()
      ' The expiration check is skipped while ExpirationDate holds the Date default. Each
      ' inactive-customer check applies only when that customer is loaded.
      MyBase.Validate()
      ' Validate expiratioN date compare it with effective date
      InvalidExpirationDateIssue.Assert(ExpirationDate <> Nothing AndAlso ExpirationDate.Date < EffectiveDate.Date, Me)

      'Advertiser status validation
      InactiveCustomerIssue.Assert(Not Me.AdvertiserCustomerInfo Is Nothing AndAlso Not Me.AdvertiserCustomerInfo.IsCustomerActive, Me, "Advertiser", "Advertiser is Inactive.")
      'Bill to customer status validation
      InactiveCustomerIssue.Assert(Not Me.BillToCustomerInfo Is Nothing AndAlso Not Me.BillToCustomerInfo.IsCustomerActive, Me, "BillCustomer", "Bill-To Customer is Inactive.")
      'Agency status validation
      InactiveCustomerIssue.Assert(Not Me.AgencyCustomerInfo Is Nothing AndAlso Not Me.AgencyCustomerInfo.IsCustomerActive, Me, "Agency", "Agency is Inactive.")

    End Sub
    ''' <summary>
    ''' In this method if we have Cancelled the advertising contract
    ''' then it cancels all the unfullfilled lines for that contract. 
    ''' If we change the agency for the contract then changes the 
    ''' agency for all the orders.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetCommands() As Interfaces.IRequestSet

      Dim commands As Interfaces.IRequestSet = New DataAccess.RequestSet
      Dim oCommand As Interfaces.IRequest = Nothing
      Dim oAdvCustRequestSets As IRequestSet
      Dim oRequestSet As IRequestSet
      Dim bAdvCustomerCreated As Boolean = False
      Dim bAdvAgencyCustomerCreated As Boolean = False
      ' During UpdateLinkedContract only the row itself is saved. The pending flags stay set for a
      ' later save.
      If _LinkContractIdUpdate Then
        Return MyBase.GetCommands
      End If

      ' The advertising customer and agency customer records are added ahead of the contract's own
      ' commands, so they are written first.
      If Not AdvertiserCustomerInfo Is Nothing Then
        If AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing Then
          commands.Add(AdvertisingCommon.GetCommandForCreateAdvCustomer(AdvertiserCustomerInfo))
          bAdvCustomerCreated = True
        End If
      End If
      If Not AgencyCustomerInfo Is Nothing Then
        If AgencyCustomerInfo.AdvertisingAgencyCustomer Is Nothing Then
          commands.Add(AdvertisingCommon.GetCommandForCreateAdvAgencyCustomer(AgencyCustomerInfo))
          bAdvAgencyCustomerCreated = True
        End If
      End If

      ' The order-level updates below come after the contract's own commands.
      oRequestSet = MyBase.GetCommands()
      commands.Add(oRequestSet)

      If _CancelUnInvoicedUnfullfilledOrderLines Then
        commands.Add(GetCommandstoCancelOrders())
        ' Each flag is cleared once its command is added, so a second GetCommands call does not
        ' repeat the update.
        _CancelUnInvoicedUnfullfilledOrderLines = False
      End If
      If _ChangeAgencyonUninvoicedOrders Then
        commands.Add(GetCommandforUpdatingAgencyofOrders())
        _ChangeAgencyonUninvoicedOrders = False
      End If
      If _ActivateAgency Then
        commands.Add(GetCommandForActivatingAgency(Me.AgencyCustomerInfo))
        _ActivateAgency = False
      End If

      ' When both customer records are created in this save, no relationship exists yet, so the
      ' primary relationship is created even without a prompt.
      If _UpdatePrimaryAgency OrElse (bAdvCustomerCreated AndAlso bAdvAgencyCustomerCreated) Then

        ' The old relationship is end-dated only when the advertiser record already existed and
        ' could hold one.
        If Not bAdvCustomerCreated Then
          oCommand = GetUpdateRelationshipCommand()
          If Not oCommand Is Nothing Then
            commands.Add(oCommand)
          End If
        End If
        ' Creating relationship for Advertiser and Agency with "Primary Adv Agency" relationship
        commands.Add(AdvertisingCommon.GetCommandForCreateRelationship(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AdvertiserCustomerInfo, Me.AgencyMasterCustomerId, Me.AgencySubCustomerId, "Advertising", "Advertiser", "Primary Adv Agency"))
        oAdvCustRequestSets = GetPrimaryAgencyChangeCommands()
        If Not oAdvCustRequestSets Is Nothing AndAlso oAdvCustRequestSets.Count > 0 Then
          commands.Add(oAdvCustRequestSets)
        End If
        _UpdatePrimaryAgency = False
      End If

      ' The plain Agency relationship is added only when the advertiser has no open relationship
      ' to this agency.
      If _MakeAgencyAsAdvertiserAgency AndAlso Not IsAdvertiserAgencyRelationshipExists() Then
        ' Creating relationship for Advertiser and Agency customer with "Agency" relationship
        commands.Add(AdvertisingCommon.GetCommandForCreateRelationship(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AdvertiserCustomerInfo, Me.AgencyMasterCustomerId, Me.AgencySubCustomerId, "Advertising", "Advertiser", "Agency"))
        _MakeAgencyAsAdvertiserAgency = False
      End If

      If _UpdateDesignatedPrimaryContractFlag Then
        commands.Add(GetCommandForUpdateDesignatedPrimaryContract())
        _UpdateDesignatedPrimaryContractFlag = False
      End If

      Return commands
    End Function
#End Region

    ''' <summary>
    ''' implementation of method for linking contracts from grouped contract screen
    ''' </summary>
    ''' <returns>true or false</returns>
    ''' <remarks></remarks>
    Public Overrides Function LinkContractToGroupAndSave(ByVal LinkContractId As Long) As Boolean
      Return UpdateLinkedContract(LinkContractId, True)
    End Function
    ''' <summary>
    ''' implementation of method for de-linking contracts from grouped contract screen
    ''' </summary>
    ''' <returns>true or false</returns>
    ''' <remarks></remarks>
    Public Overrides Function DeLinkContractFromGroupAndSave(ByVal LinkContractId As Long) As Boolean
      Return UpdateLinkedContract(LinkContractId, False)
    End Function

#Region "Privates"
    ''' <summary>
    ''' Checking Linked to contract Id existing or not to  select linked contracts
    ''' </summary>
    ''' <param name="LinkContractId">Linked contract id</param>
    ''' <returns>if linked contract id is existing then return true else return false</returns>
    ''' <remarks></remarks>
    Private Function IsCanLinkToParentGroup(ByVal LinkContractId As Long) As Boolean
      Dim bIsCanLink As Boolean = False
      Dim oResult As IResultSet = Nothing
      Dim oRequest As SimpleRequest
      Dim oDataSet As DataSet
      Dim sbus As New System.Text.StringBuilder
      sbus.Append("Select linked_to_contract_id from adv_contract where contract_id =")
      sbus.Append(LinkContractId)
      oRequest = New SimpleRequest("LinkedToGroup", sbus.ToString, Nothing)
      oResult = App.GetData(oRequest)
      oDataSet = oResult.Unpack()
      ' Rows(0) is read only after the count check. No row, meaning an unknown contract, returns
      ' False. A null or 0 linked_to_contract_id marks a top-level contract that can head a group.
      If oDataSet.Tables(0).Rows.Count > 0 AndAlso (oDataSet.Tables(0).Rows(0).Item("linked_to_contract_id") Is DBNull.Value OrElse oDataSet.Tables(0).Rows(0).Item("linked_to_contract_id") = 0) Then
        bIsCanLink = True
      End If
      Return bIsCanLink
    End Function

    ''' <summary>
    ''' Function to update the linked contract 
    ''' </summary>
    ''' <param name="LinkContractId">Contract Id to be updated to linked to contractid</param>
    ''' <returns> flag to indicate success or failure</returns>
    ''' <remarks></remarks>
    Private Function UpdateLinkedContract(ByVal LinkContractId As Long, ByVal IsLinked As Boolean) As Boolean
      Dim bStatus As Boolean = False
      'Select Case associate advertising contract
      Dim oContract As IAdvertisingContract
      Dim oContracts As IAdvertisingContracts = GetCollection(NamespaceEnum.AdvertisingInfo, "AdvertisingContracts")
      oContracts.Fill(LinkContractId)
      If oContracts.Count > 0 Then
        oContract = oContracts(0)

        ' A contract that already heads a group, or is flagged as a designated primary, cannot be
        ' linked under another contract.
        If IsLinked Then
          ' linked the selected contract to parent contract
          If oContract.LinkedContracts.Count > 0 OrElse oContract.DesignatedPrimaryContract Then
            PrimaryContractIsInvalid.Assert(True, Me)
            bStatus = False

          Else
            oContract.LinkedToContractId = Me.ContractId
            ' Success is judged by whether the LinkedToContractId setter accepted the value on the
            ' other contract.
            bStatus = (oContract.LinkedToContractId = Me.ContractId)
          End If
        Else
          'De-linked the contract
          oContract.LinkedToContractId = 0
          bStatus = True
        End If
        ' Save the linked to group contract to the database
        If bStatus Then
          ' While this flag is set, this object's GetCommands returns only the base commands and
          ' skips the pending agency, cancel and relationship side effects.
          _LinkContractIdUpdate = True
          bStatus = oContracts.Save()
          'The collection on the parent object  might now be out of sync with the database.
          If bStatus Then
            ' The group list is refilled only after a successful save, so the change shows in
            ' LinkedContracts.
            LinkedContracts.Fill(False, True, False)
          End If
          _LinkContractIdUpdate = False
        End If
      End If
      Return (bStatus)
    End Function
    ''' <summary>
    ''' this method makes the fields read only on the screen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetReadOnlyFields()
      Dim bCheckIfOrderExist As Boolean = False
      [ReadOnly]("ContractStatusDate") = True
      [ReadOnly]("FrequencyCommitment") = True

      ' The designated primary flag is locked whenever the contract belongs to a group, either as
      ' a member or as the parent.
      [ReadOnly]("DesignatedPrimaryContract") = (LinkedToContractId > 0 OrElse LinkedContracts.Count > 0)

      If Not Me.IsNewObjectFlag Then

        ' Once any order uses the contract, the advertiser can no longer be changed. This runs one
        ' database query per fill.
        bCheckIfOrderExist = AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_MASTER", "ADV_CONTRACT_ID", Me.ContractId.ToString)

        [ReadOnly]("AdvertiserMasterCustomerId") = bCheckIfOrderExist
        [ReadOnly]("AdvertiserSubCustomerId") = bCheckIfOrderExist

      End If
    End Sub
    ''' <summary>
    ''' On change of Advetiser customer what all things need to be change is done in this method
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnChangeAdvertiserCustomer()
      ' Each assignment here goes through the overridden setters. The bill address is looked up
      ' again, and the agency change raises its own confirmation issues.
      Me.BillMasterCustomerId = Me.AdvertiserMasterCustomerId
      Me.BillSubCustomerId = Me.AdvertiserSubCustomerId
      If Not Me.AdvertiserCustomerInfo Is Nothing AndAlso Not Me.AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing Then
        Me.AgencyMasterCustomerId = Me.AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId
        Me.AgencySubCustomerId = Me.AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId
        ' The discount flag is only ever turned on here. An advertiser without the flag leaves the
        ' contract's current value.
        If Me.AdvertiserCustomerInfo.AdvertisingCustomer.GiveAgencyDiscountFlag Then
          Me.GiveAgencyDiscountFlag = True
        End If
      Else
        ' With no advertising customer record, the agency is cleared, which in turn resets all
        ' agency-related flags.
        Me.AgencyMasterCustomerId = ""
        Me.AgencySubCustomerId = 0
      End If
    End Sub
    ''' <summary>
    ''' Giving a not Bad customer address assocites with that customer
    ''' </summary>
    ''' <returns>customer address detail object</returns>
    ''' <remarks></remarks>
    Private Function GetNotBadAddress(ByVal AddressId As Long) As API.CustomerInfo.ICustomerAddressDetail
      Dim oContractBillAddress As API.CustomerInfo.ICustomerAddressDetails = Nothing
      Dim i As Integer
      Dim oAddress As API.CustomerInfo.ICustomerAddressDetail = Nothing

      If Not Me.BillToCustomerInfo Is Nothing AndAlso Me.BillToCustomerInfo.AddressDetails.Count > 0 Then
        oContractBillAddress = Me.BillToCustomerInfo.AddressDetails
      End If
      If Not oContractBillAddress Is Nothing Then
        With oContractBillAddress
          ' Filters are removed from the last index down, so the indices still to be removed stay
          ' valid.
          If .Filter.Count > 0 Then
            For i = .Filter.Count - 1 To 0 Step -1
              .Filter.Remove(.Filter.Item(i))
            Next i
          End If
          ' The filter stays on the bill customer's AddressDetails collection after this call.
          ' Every lookup replaces it in full.
          .Filter.Add("AddressStatusCode", QueryOperatorEnum.NotEqual, "BAD")
          ' A positive id must match both the id and the contract's current address type. Zero
          ' asks for the first non-BAD bill-to address.
          If AddressId > 0 Then
            .Filter.Add("CustomerAddressId", CStr(AddressId))
            .Filter.Add("AddressTypeCode", Me.ContractBillAddressTypeCodeString)
          Else
            .Filter.Add("BillToFlag", "Y")
          End If
          .Fill(False, True, False)
          If .Count > 0 Then
            oAddress = oContractBillAddress.Item(0)
          End If
        End With
      End If
      Return oAddress
    End Function
    ''' <summary>
    ''' this method will change the contract bill address id
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnChangeBillCustomer()
      Dim oAddress As API.CustomerInfo.ICustomerAddressDetail = Nothing

      oAddress = GetNotBadAddress(0)
      If Not oAddress Is Nothing Then
        ' The type code is set before the id on purpose. The ContractBillAddressId setter looks
        ' the address up by id and by ContractBillAddressTypeCodeString. Setting the id first
        ' would check it against the previous type and could raise InvalidContractBillAddressIssue
        ' wrongly.
        Me.ContractBillAddressTypeCode.Code = oAddress.AddressTypeCodeString
        Me.ContractBillAddressId = oAddress.CustomerAddressId
      Else
        Me.ContractBillAddressId = 0
      End If
    End Sub
    ''' <summary>
    ''' this method provides the eligibility for the contract activation 
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CanContractbeActivated() As Boolean
      ' if contract status is closed then set the validation issue "UpdateContractStatusCodeIssue" to true
      Dim sStatusCode As String = ""
      Dim bCanActivateContract As Boolean = True
      Dim oIssue As IIssue
      sStatusCode = CType(GetOriginalPropertyValue("ContractStatusCode"), String)
      ' The original stored status decides this, not the value just assigned. Only a contract
      ' originally CLOSED raises the confirmation. For any other original status the function
      ' returns True without asking.
      Select Case sStatusCode.ToUpper
        Case "CLOSED"
          UpdateContractStatusCodeIssue.Assert(True, Me)
          oIssue = Me.ValidationIssues.Item(UpdateContractStatusCodeIssue.GetKey(Me))
          If Not oIssue Is Nothing Then
            ' the contract is activated only if the selected response is YES
            bCanActivateContract = oIssue.Responses.SelectedResponse Is Nothing OrElse oIssue.Responses.SelectedResponse.Value = (oIssue.Responses.Item(StandardResponseEnum.No).Value)
            Me.ValidationIssues.Remove(oIssue)
          Else
            bCanActivateContract = False
          End If
        Case Else
          bCanActivateContract = False
      End Select

      ' The local flag holds the opposite of its name. The function returns True when a response
      ' other than No was selected, or when the original status is not CLOSED.
      Return (Not bCanActivateContract)
    End Function
    ''' <summary>
    ''' Provide the eligibilty order cancel and contract cancel
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CancelContract() As Boolean
      Dim oIssue As IIssue
      Dim sStatusCode As String = ""
      sStatusCode = CStr(GetOriginalPropertyValue("ContractStatusCode"))
      'Raising CancelContractIssue 
      CancelContractIssue.Assert(True, Me)
      oIssue = Me.ValidationIssues.Item(CancelContractIssue.GetKey(Me))
      ' Cancel goes ahead only when the issue exists and a response other than No was selected. A
      ' missing issue or no answer counts as No, and the status then reverts.
      Me._CancelUnInvoicedUnfullfilledOrderLines = Not (oIssue Is Nothing OrElse oIssue.Responses.SelectedResponse Is Nothing OrElse oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.No).Value)
      If Me._CancelUnInvoicedUnfullfilledOrderLines Then
        ' setting the frequencystatuscode as cancelled.
        Me.FrequencyStatusCode = (Me.FrequencyStatusCode.List("CANCELLED").ToCodeObject)
      End If
      ' The issue is removed once read, so it does not stay among the validation issues after this
      ' setter has run.
      If Not oIssue Is Nothing Then
        Me.ValidationIssues.Remove(oIssue)
      End If

      Return (Me._CancelUnInvoicedUnfullfilledOrderLines)
    End Function
    ''' <summary>
    ''' On change of Agency Customer what all things need to be done that method is written here.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnChangeAgencyCustomer()
      ' All agency flags are cleared first, so answers given for a previous agency never carry
      ' into the next save.
      Me._ActivateAgency = False
      Me._UpdatePrimaryAgency = False
      Me._MakeAgencyAsAdvertiserAgency = False
      Me._ChangeAgencyonUninvoicedOrders = False
      Me._UpdateContractForPrimaryAgency = False
      Me._UpdateOrderMasterForPrimaryAgency = False
      Me._UpdateUninvoicedInsertionOrder = False
      ' New contracts always default to giving the agency discount. Existing contracts keep their
      ' stored flag.
      If Me.IsNewObjectFlag Then
        Me.GiveAgencyDiscountFlag = True
      End If
      If Not AgencyCustomerInfo Is Nothing Then
        CheckAdvertiserAgencyStatus()
        MatchAgencyWithPrimaryAgencyofAdvertiser()
        CheckUninvoicedOrderLines()
        ' Agency overrides are copied only when they are greater than 0. A zero on the agency
        ' never wipes a percentage already on the contract.
        If Not AgencyCustomerInfo.AdvertisingAgencyCustomer Is Nothing AndAlso AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent > 0 Then
          Me.OverrideAgencyDiscountPercent = AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyDiscountPercent
        End If
        If Not AgencyCustomerInfo.AdvertisingAgencyCustomer Is Nothing AndAlso AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyCommissionPercent > 0 Then
          Me.OverrideAgencyCommissionPercent = AgencyCustomerInfo.AdvertisingAgencyCustomer.OverrideAgencyCommissionPercent
        End If

      End If
    End Sub
    ''' <summary>
    ''' check the status of agency, if inactive then set the validation issue "InactiveAdvertisingAgencyCustomer"
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckAdvertiserAgencyStatus()
      ' if inactive Agency customer then set the validation issue "InactiveAdvertisingAgencyCustomer" to true
      If Not AgencyCustomerInfo.AdvertisingAgencyCustomer Is Nothing Then
        InactiveAdvertisingAgencyCustomerIssue.Assert(Common.Utilities.StringsEqual(AgencyCustomerInfo.AdvertisingAgencyCustomer.AgencyStatusCodeString, "INACTIVE"), Me)
        Dim oIssue As IIssue = Me.ValidationIssues(InactiveAdvertisingAgencyCustomerIssue.GetKey(Me))
        Me._ActivateAgency = oIssue IsNot Nothing AndAlso oIssue.Responses.SelectedResponse IsNot Nothing AndAlso oIssue.Responses.SelectedResponse.Value <> oIssue.Responses.Item(StandardResponseEnum.No).Value
        If oIssue IsNot Nothing Then
          Me.ValidationIssues.Remove(oIssue)
        End If
      End If
    End Sub
    ''' <summary>
    ''' check if agency matches with primary agency of advertiser, if not sets a warning message.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MatchAgencyWithPrimaryAgencyofAdvertiser()

      ' When the advertiser has no advertising customer record, the chosen agency always becomes
      ' the primary agency, and no prompt is raised.
      If Not AdvertiserCustomerInfo Is Nothing Then
        If Not Me.AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing Then
          ' The issue is raised when master or sub id differs from the advertiser's primary
          ' agency.
          NotPrimaryAdvertisingAgencyIssue.Assert(Not (Common.Utilities.StringsEqual(Me.AgencyMasterCustomerId, Me.AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId) AndAlso Me.AgencySubCustomerId = Me.AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId), Me)
          Dim oIssue As IIssue = Me.ValidationIssues.Item(NotPrimaryAdvertisingAgencyIssue.GetKey(Me))
          Me._UpdatePrimaryAgency = oIssue IsNot Nothing AndAlso oIssue.Responses.SelectedResponse IsNot Nothing AndAlso oIssue.Responses.SelectedResponse.Value <> oIssue.Responses.Item(StandardResponseEnum.No).Value
          If Not oIssue Is Nothing Then
            ' An answered prompt sets exactly one outcome. Yes replaces the primary agency. No
            ' adds a plain Agency relationship instead.
            Me.ValidationIssues.Remove(oIssue)
            ' Making Agency as advertiser agency 
            Me._MakeAgencyAsAdvertiserAgency = Not Me._UpdatePrimaryAgency
          End If
          If Me._UpdatePrimaryAgency Then
            ' Action for Primary Agency change on Advertiser
            ActionOnPrimaryAgencyChangeOnAdvertiser()
          End If
        ElseIf Me.AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing Then
          ' Primary agency expire ,so we need to set the new agency as a primary agency relationship
          Me._UpdatePrimaryAgency = True
        End If
      End If
    End Sub
    ''' <summary>
    ''' method to check all uninvoiced orders lines after changing agency on contract
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckUninvoicedOrderLines()
      ' Only modified contracts are checked, because a new contract cannot have orders. The prompt
      ' needs an agency field change, a non-empty agency, and at least one ORDER_MASTER row for
      ' this contract.
      If Me.ObjectState = BusinessObjectState.Modified Then
        ' Checking all uninvoiced orders lines which need to change agency for orders.
        ChangeUninvoicedOrderLinesAgencyIssue.Assert((Me.IsPropertyValueChanged("AgencyMasterCustomerId") OrElse Me.IsPropertyValueChanged("AgencySubCustomerId")) AndAlso Not Common.Utilities.StringsEqual(AgencyMasterCustomerId, String.Empty) AndAlso AdvertisingCommon.IsRecordExist(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "ORDER_MASTER", "ADV_CONTRACT_ID", Me.ContractId.ToString), Me)
        Dim oIssue As IIssue = Me.ValidationIssues.Item(ChangeUninvoicedOrderLinesAgencyIssue.GetKey(Me))
        Me._ChangeAgencyonUninvoicedOrders = oIssue IsNot Nothing AndAlso oIssue.Responses.SelectedResponse IsNot Nothing AndAlso oIssue.Responses.SelectedResponse.Value <> oIssue.Responses.Item(StandardResponseEnum.No).Value
        If Not oIssue Is Nothing Then
          Me.ValidationIssues.Remove(oIssue)
        End If
      End If
    End Sub
    ''' <summary>
    ''' Auto creating that medialist which have Auto flag as Y.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoCreateMediaList()
      Dim oAdvMediaList As IAdvertisingMedia
      If _AutoGeneratableMediaList Is Nothing Then
        _AutoGeneratableMediaList = GetCollection(Enumerations.NamespaceEnum.AdvertisingInfo, "AdvertisingMediaList")

        With _AutoGeneratableMediaList.Filter
          .Add("OrganizationId", Me.OrganizationId)
          .Add("OrganizationUnitId", Me.OrganizationUnitId)
          .Add("AutoAddToNewContractFlag", "Y")
          .Add("ActiveFlag", "Y")
        End With

        'Fill based on qualification
        _AutoGeneratableMediaList.Fill()
      End If
      ' The cached list is read from the database once per object, but a media entry is appended
      ' on every call.
      For Each oAdvMediaList In _AutoGeneratableMediaList
        With Me.MediaList.AddNew
          .MediaCode = oAdvMediaList.MediaCode
          .MediaDescription = oAdvMediaList.Description
        End With
      Next oAdvMediaList
    End Sub
    ''' <summary>
    ''' Calculating the Contract values using store procedure 
    ''' which are not directly obtained from any table directly.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillOrderRelatedTransientPropertyValue()
      Dim oDTSet As DataTable = Nothing
      Dim oStoredProcRequest As CALNENIX.SqlObjects.IStoredProcedureRequest = New CALNENIX.SqlObjects.StoredProcedureRequest("usp_CalculateAdvContractProperties")
      Dim oQueryResult As CALNENIX.SqlObjects.IQueryResult
      'this call  will hydrate Sales related data .
      With oStoredProcRequest
        .InvocationParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ContractId", Me.ContractId, System.Data.ParameterDirection.Input))
      End With
      Dim oQueryRequest As CALNENIX.SqlObjects.IQueryRequest = Nothing
      If Not oStoredProcRequest Is Nothing Then
        oQueryRequest = New CALNENIX.SqlObjects.QueryRequest(oStoredProcRequest)
        oQueryResult = Global.App.Execute(oQueryRequest)
        If Not oQueryResult.DataSet Is Nothing AndAlso oQueryResult.DataSet.Tables.Count() > 0 Then
          oDTSet = oQueryResult.DataSet.Tables(0)
        End If
      End If
      ' The totals are copied only for a modified object whose procedure returned exactly one row.
      ' Otherwise they keep their current values, which start at 0.
      If Me.ObjectState = BusinessObjectState.Modified AndAlso (Not oDTSet Is Nothing AndAlso oDTSet.Rows.Count = 1) Then
        With oDTSet.Rows(0)
          Me._CalculatedEarnedPages = CDbl(.Item("EARNED_PAGES"))
          Me._ContractValueInvoiced = CDbl(.Item("CONTRACT_VALUE_INVOICED"))
          Me._ContractValueUninvoiced = CDbl(.Item("CONTRACT_VALUE_UNINVOICED"))
          Me._TotalContractValue = CDbl(.Item("TOTAL_CONTRACT_VALUE"))
          Me._CalculatedActualFrequency = CDbl(.Item("ACTUAL_FREQUENCY"))
          Me._TotalContractReceipts = CDbl(.Item("TOTAL_CONTRACT_RECEIPT"))
          Me._TotalContractScheduleReceipts = CDbl(.Item("TOTAL_CONTRACT_SCHEDULED_RECEIPT"))
          Me._NetContractReceipts = CDbl(.Item("NET_CONTRACT_RECEIPT"))
          Me._TotalContractBalance = CDbl(.Item("TOTAL_CONTRACT_BALANCE"))
        End With
      End If
    End Sub
    ''' <summary>
    ''' On changing the primary agency on advertiser what all need to be done is written in this method.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ActionOnPrimaryAgencyChangeOnAdvertiser()
      ' The three follow-up prompts are asked only when the advertiser already has a primary
      ' agency. Otherwise all three flags are cleared.
      If Me._UpdatePrimaryAgency AndAlso Not String.IsNullOrEmpty(Me.AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId) Then
        If IsCurrentContractExistForOldPrimaryAgency() Then
          '1) "Replace relationship on any current contracts?" (default to No),
          'unless there is no current contract for the old agency.

          ConfirmUpdateContractForPrimaryAgencyIssue.Assert(True, Me)
          Dim oIssue As IIssue = Me.ValidationIssues.Item(ConfirmUpdateContractForPrimaryAgencyIssue.GetKey(Me))
          ' Only an explicit Yes sets the flag. No answer, or No, leaves it False.
          If Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then
            If oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.Yes).Value Then
              Me._UpdateContractForPrimaryAgency = True
            End If
            Me.ValidationIssues.Remove(oIssue)
          End If
          ' The second prompt is asked only after Yes to the first, and only if another unexpired
          ' contract of the advertiser has orders.
          If Me._UpdateContractForPrimaryAgency AndAlso IsContractOrdersExistForOldPrimaryAgency() Then
            '2)If user selects yes for #1 then,
            '"Replace Agency on uninvoiced orders ?" (default to No), 
            'unless there is no order using the contract
            ' with the old agency.

            ConfirmUpdateOrderMasterForPrimaryAgencyIssue.Assert(True, Me)
            oIssue = Me.ValidationIssues.Item(ConfirmUpdateOrderMasterForPrimaryAgencyIssue.GetKey(Me))
            If Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then
              If oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.Yes).Value Then
                Me._UpdateOrderMasterForPrimaryAgency = True
              End If
              Me.ValidationIssues.Remove(oIssue)
            End If

            ' The third prompt is asked only after Yes to the second.
            If Me._UpdateOrderMasterForPrimaryAgency Then
              '3)If user selects yes for #2 then,
              '"Replace Agency on the un-invoiced Insertion Orders?" (default to No), else
              ConfirmUpdateUninvoicedInsertionOrderIssue.Assert(True, Me)
              oIssue = Me.ValidationIssues.Item(ConfirmUpdateUninvoicedInsertionOrderIssue.GetKey(Me))
              If Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then
                If oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.Yes).Value Then
                  Me._UpdateUninvoicedInsertionOrder = True
                End If
                Me.ValidationIssues.Remove(oIssue)
              End If
            End If
          End If
        End If
      Else
        Me._UpdateContractForPrimaryAgency = False
        Me._UpdateOrderMasterForPrimaryAgency = False
        Me._UpdateUninvoicedInsertionOrder = False
      End If
    End Sub
    ''' <summary>
    ''' Check if existing any contract for old primary Agency.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsCurrentContractExistForOldPrimaryAgency() As Boolean
      For Each oAdvContract As IAdvertisingContract In AdvertiserCustomerInfo.AdvertisingCustomer.Contracts
        ' "Current" means another contract of the same advertiser whose expiration is later than
        ' the server time, including its time of day.
        If Me.ContractId <> oAdvContract.ContractId AndAlso oAdvContract.ExpirationDate > Global.App.ServerDateTime Then
          Return True
        End If
      Next
      Return False
    End Function



    ''' <summary>
    ''' Checking whether contract present or not for old primary agency while agency is changed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsContractOrdersExistForOldPrimaryAgency() As Boolean
      For Each oAdvContract As IAdvertisingContract In AdvertiserCustomerInfo.AdvertisingCustomer.Contracts
        If Me.ContractId <> oAdvContract.ContractId AndAlso oAdvContract.ExpirationDate > Global.App.ServerDateTime AndAlso oAdvContract.OrderMasters.Count > 0 Then
          Return True
        End If
      Next
      Return False
    End Function
    ''' <summary>
    ''' this method provides the request set to update the linked contract support for the contract
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCommandForUpdateDesignatedPrimaryContract() As IRequest

      ' The update targets the parent contract named by LinkedToContractId, not this row. It
      ' returns Nothing when the contract is not linked.
      Dim oRequest As UpdateRequest = Nothing
      'Here checking the contract is designated primary contract or linkedcontract
      If LinkedToContractId > 0 Then
        oRequest = New UpdateRequest
        oRequest.TableName = "ADV_CONTRACT"
        oRequest.AddColumn("PRIMARY_CONTRACT_FOR_GROUPED_CONTRACTS_FLAG", Functions.QuoteString("Y"))
        oRequest.AddColumn("MODOPER", Functions.QuoteString(Me.AddModOperatorAlias))
        oRequest.AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime)))
        oRequest.AddCondition(String.Format("CONTRACT_ID='{0}'", LinkedToContractId))
      End If
      Return oRequest
    End Function
    ''' <summary>
    ''' Activate the Agency
    ''' </summary>
    ''' <returns>Result Request Set</returns>
    ''' <remarks></remarks>

    Private Function GetCommandForActivatingAgency(ByVal oCustomer As API.CustomerInfo.ICustomer) As IRequestSet
      Dim oReqSet As IRequestSet = Nothing

      If Not oCustomer Is Nothing Then
        With oCustomer
          If Not .AdvertisingAgencyCustomer Is Nothing Then
            .AdvertisingAgencyCustomer.AgencyStatusCode.Code = "ACTIVE"
          End If
          oReqSet = .AdvertisingAgencyCustomers(0).GetCommands()
        End With
      End If
      Return oReqSet
    End Function
    ''' <summary>
    ''' method to change the agency on uninvoiced orders when the agency on contract is changed
    ''' </summary>
    ''' <returns>changed agency on uninvoiced orders</returns>
    ''' <remarks></remarks>
    Private Function GetCommandforUpdatingAgencyofOrders() As IRequest
      Dim sCommand As New Text.StringBuilder
      Dim oSimpleRequest As SimpleRequest = Nothing
      With sCommand
        .Append(String.Format("Update Order_ADV_Detail Set Order_Adv_Detail.ADV_AGENCY_MAST_CUST_ID='{0}'", EscapeSqlText(Me.AgencyMasterCustomerId)))
        .Append(String.Format(", Order_Adv_Detail.ADV_AGENCY_SUB_CUST_ID={0}", Me.AgencySubCustomerId))
        .Append(String.Format(", Order_Adv_Detail.MODOPER='{0}'", EscapeSqlText(Me.AddModOperatorAlias)))
        .Append(", Order_Adv_Detail.MODDATE=GetDate()")
        .Append(" From" & vbTab & "Order_Master,Order_Detail,Order_Adv_Detail ")
        .Append("Where Order_Master.ORDER_NO = Order_Detail.ORDER_NO ")
        .Append(String.Format("And Order_Master.ADV_CONTRACT_ID = {0} ", Me.ContractId))
        .Append("And Order_Detail.ORDER_NO = Order_Adv_Detail.ORDER_NO ")
        .Append("And Order_Detail.ORDER_LINE_NO = Order_Adv_Detail.ORDER_LINE_NO ")
        ' Only lines whose fulfil status is N get the new agency. MODDATE uses the database clock,
        ' not App.ServerDateTime.
        .Append("And Order_Detail.FULFILL_STATUS_CODE = 'N' ")
      End With
      oSimpleRequest = New SimpleRequest("UpdateAgency", sCommand.ToString, Nothing)
      Return (oSimpleRequest)
    End Function
    ''' <summary>
    ''' method to cancel those uninvoiced orders whose status is not cancelled when cancel pulldown on contract is selected as cancelled
    ''' </summary>
    ''' <returns>Cancelled ORDER_STATUS_CODE for all the uninvoiced orders</returns>
    ''' <remarks></remarks>
    Private Function GetCommandstoCancelOrders() As IRequest
      Dim sCommand As New Text.StringBuilder
      Dim oSimpleRequest As SimpleRequest = Nothing
      With sCommand
        .Append("Update Order_Detail Set LINE_STATUS_CODE = 'C',LINE_STATUS_REASON_CODE = 'ADV_CONTRACT_CANCELLED' ")
        .Append(String.Format(", Order_Detail.MODOPER='{0}'", EscapeSqlText(Me.AddModOperatorAlias)))
        .Append(",Order_Detail.MODDATE=GetDate()")
        .Append("From" & vbTab & "Order_Master,Order_Detail,Order_Adv_Detail ")
        .Append("Where Order_Master.ORDER_NO = Order_Detail.ORDER_NO ")
        .Append(String.Format("And Order_Master.ADV_CONTRACT_ID = {0} ", Me.ContractId))
        .Append("And Order_Detail.ORDER_NO = Order_Adv_Detail.ORDER_NO ")
        .Append("And Order_Detail.ORDER_LINE_NO = Order_Adv_Detail.ORDER_LINE_NO ")
        ' The comparison is strict, so lines with an ad date of today or earlier are not
        ' cancelled.
        .Append(String.Format("And Order_Detail.FULFILL_STATUS_CODE = 'N' And Order_Adv_Detail.AD_DATE > {0} ", Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime.Date))))
        ' Only active or pending lines that carry no invoice number are cancelled.
        .Append("And Order_Detail.LINE_STATUS_CODE in ('A','P') And Order_Detail.INVOICE_NO IS NULL")

      End With
      oSimpleRequest = New SimpleRequest("CancelStatus", sCommand.ToString, Nothing)
      Return (oSimpleRequest)
    End Function
    ''' <summary>
    ''' Make an update request to set CUS_Relationship Record Expiration date
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUpdateRelationshipCommand() As IRequest
      Dim oUpdateRequest As UpdateRequest = Nothing
      ' Returns Nothing when the advertiser has no primary agency, so there is nothing to
      ' end-date.
      If Not AdvertiserCustomerInfo Is Nothing AndAlso Not AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing AndAlso Not Common.Utilities.StringsEqual(AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId, String.Empty) Then

        oUpdateRequest = New UpdateRequest
        oUpdateRequest.TableName = "CUS_RELATIONSHIP"
        oUpdateRequest.AddColumn("END_DATE", Functions.QuoteString(Functions.InvariantDateFormat(Global.App.ServerDateTime.Date)))
        ' The relationship can be stored in either direction, so both orientations are end-dated
        ' with today's date.
        oUpdateRequest.AddCondition(String.Format("RELATIONSHIP_TYPE='Advertising' AND ((MASTER_CUSTOMER_ID='{0}' AND SUB_CUSTOMER_ID={1} AND RELATED_MASTER_CUSTOMER_ID='{2}' AND RELATED_SUB_CUSTOMER_ID={3}) OR (MASTER_CUSTOMER_ID='{2}' AND SUB_CUSTOMER_ID={3} AND RELATED_MASTER_CUSTOMER_ID='{0}' AND RELATED_SUB_CUSTOMER_ID={1}))", _
                  EscapeSqlText(AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId), _
                  AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId, EscapeSqlText(AdvertiserMasterCustomerId), AdvertiserSubCustomerId))
      End If
      Return (oUpdateRequest)
    End Function
    ''' <summary>
    ''' Updating order_master,order_detail,order_adv_detail table when Agency changed for Advertising contract.
    ''' to update primary advertising agency customer relationship
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPrimaryAgencyChangeCommands() As IRequestSet
      Dim oRequestSet As IRequestSet = Nothing
      Dim oSimpleRequest As IRequest
      Dim sCommand As New Text.StringBuilder
      Dim oUpdateRequest As UpdateRequest = Nothing
      Dim sAgencyMasterCustomerId As String
      Dim iAgencySubCustomerId As Integer

      oRequestSet = New RequestSet


      If Not AdvertiserCustomerInfo Is Nothing AndAlso Not AdvertiserCustomerInfo.AdvertisingCustomer Is Nothing Then
        ' The old primary agency is read here, before the ADV_Customer update at the end of this
        ' method replaces it with the contract's agency. Every statement in this set filters on
        ' this old value.
        sAgencyMasterCustomerId = AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencyMasterCustomerId
        iAgencySubCustomerId = AdvertiserCustomerInfo.AdvertisingCustomer.PrimaryAgencySubCustomerId
        ' updating the Primary agency for all the current contract of advertister
        ' Change Agency for Uninvoiced orders
        If Me._UpdateUninvoicedInsertionOrder Then
          ' Both the ORDER_MASTER and ADV_CONTRACT filters below match the OLD primary agency.
          ' This statement must therefore run before the ORDER_MASTER and ADV_CONTRACT updates
          ' that follow. Once those rows carry the new agency, no line would match.
          With sCommand
            .Remove(0, .Length)
            .Append("UPDATE ORDER_ADV_DETAIL ")
            .Append(String.Format(" SET ADV_AGENCY_MAST_CUST_ID = '{0}', ADV_AGENCY_SUB_CUST_ID = {1} ", EscapeSqlText(Me.AgencyMasterCustomerId), Me.AgencySubCustomerId))
            .Append(String.Format(", ORDER_ADV_DETAIL.MODOPER='{0}'", EscapeSqlText(Me.AddModOperatorAlias)))
            .Append(",ORDER_ADV_DETAIL.MODDATE=GetDate()")
            .Append(" FROM" & vbTab & "ADV_CONTRACT AC, ORDER_MASTER OM, ORDER_ADV_DETAIL OAD, ORDER_DETAIL OD ")
            .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", _
                    EscapeSqlText(Me.AdvertiserMasterCustomerId), Me.AdvertiserSubCustomerId))
            .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", _
                    EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))
            .Append(" AND (AC.BILL_MAST_CUST_ID<>AC.AGENCY_MAST_CUST_ID OR AC.BILL_SUB_CUST_ID<>AC.AGENCY_SUB_CUST_ID) ")
            .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", Functions.QuoteString(Functions.InvariantDateFormat(Global.App.ServerDateTime.Date))))
            .Append(" AND AC.CONTRACT_ID = OM.ADV_CONTRACT_ID ")
            .Append(String.Format("  AND OM.ADV_AGENCY_MAST_CUST_ID='{0}' AND OM.ADV_AGENCY_SUB_CUST_ID={1} ", _
                    EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))

            ' Uninvoiced lines only
            .Append("  AND OM.ORDER_NO=OAD.ORDER_NO  AND OAD.ORDER_NO=OD.ORDER_NO AND OAD.ORDER_LINE_NO=OD.ORDER_LINE_NO ")
            .Append("  AND OD.INVOICE_NO IS NULL ")

            .Append(String.Format(" AND OAD.ADV_AGENCY_MAST_CUST_ID='{0}' AND OAD.ADV_AGENCY_SUB_CUST_ID={1} ", _
                    EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))

          End With
          oSimpleRequest = New SimpleRequest("UpdateOrderAdvDetail", sCommand.ToString, Nothing)
          oRequestSet.Add(oSimpleRequest)
        End If

        'update the Primary agency for all the order order of the current contracts of advertiser
        'Change Agency for all orders
        If Me._UpdateOrderMasterForPrimaryAgency Then
          ' The filter needs ADV_CONTRACT to still hold the old agency, so this must run before
          ' the ADV_CONTRACT update below. It also runs after the ORDER_ADV_DETAIL update above,
          ' which matches on the old agency in ORDER_MASTER.
          With sCommand
            .Remove(0, .Length)
            .Append("UPDATE ORDER_MASTER ")
            .Append(String.Format(" SET ADV_AGENCY_MAST_CUST_ID = '{0}', ADV_AGENCY_SUB_CUST_ID = {1} ", EscapeSqlText(Me.AgencyMasterCustomerId), Me.AgencySubCustomerId))
            .Append(String.Format(", ORDER_MASTER.MODOPER='{0}'", EscapeSqlText(Me.AddModOperatorAlias)))
            .Append(",ORDER_MASTER.MODDATE=GetDate()")
            .Append(" FROM" & vbTab & "ADV_CONTRACT AC, ORDER_MASTER OM ")
            .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", EscapeSqlText(Me.AdvertiserMasterCustomerId), Me.AdvertiserSubCustomerId))
            .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))
            .Append(" AND (AC.BILL_MAST_CUST_ID<>AC.AGENCY_MAST_CUST_ID OR AC.BILL_SUB_CUST_ID<>AC.AGENCY_SUB_CUST_ID) ")
            .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", Functions.QuoteString(Functions.InvariantDateFormat(Global.App.ServerDateTime.Date))))
            .Append(" AND AC.CONTRACT_ID = OM.ADV_CONTRACT_ID ")
            .Append(String.Format("  AND OM.ADV_AGENCY_MAST_CUST_ID='{0}' AND OM.ADV_AGENCY_SUB_CUST_ID={1} ", EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))
          End With
          oSimpleRequest = New SimpleRequest("UpdateOrderMaster", sCommand.ToString, Nothing)
          oRequestSet.Add(oSimpleRequest)
        End If

        'update the Primary agency for all the current contracts of advertiser
        'change Agency for all contract
        If Me._UpdateContractForPrimaryAgency Then
          ' This runs last of the three statements because the two above join on
          ' AC.AGENCY_MAST_CUST_ID still equal to the old primary agency.
          With sCommand
            .Remove(0, .Length)
            .Append("UPDATE ADV_CONTRACT ")
            .Append(String.Format(" SET AGENCY_MAST_CUST_ID = '{0}', AGENCY_SUB_CUST_ID = {1} ", EscapeSqlText(AgencyMasterCustomerId), AgencySubCustomerId))
            .Append(String.Format(", ADV_CONTRACT.MODOPER='{0}'", EscapeSqlText(Me.AddModOperatorAlias)))
            .Append(",ADV_CONTRACT.MODDATE=GetDate()")
            .Append(" FROM" & vbTab & "ADV_CONTRACT AC")
            .Append(String.Format(" Where AC.ADVERTISER_MAST_CUST_ID='{0}' AND AC.ADVERTISER_SUB_CUST_ID={1} ", EscapeSqlText(AdvertiserMasterCustomerId), AdvertiserSubCustomerId))
            .Append(String.Format(" AND AC.AGENCY_MAST_CUST_ID='{0}' AND AC.AGENCY_SUB_CUST_ID={1} ", EscapeSqlText(sAgencyMasterCustomerId), iAgencySubCustomerId))
            .Append(" AND (AC.BILL_MAST_CUST_ID<>AC.AGENCY_MAST_CUST_ID OR AC.BILL_SUB_CUST_ID<>AC.AGENCY_SUB_CUST_ID) ")
            .Append(String.Format(" AND AC.EXPIRATION_DATE>{0}", Functions.QuoteString(Functions.InvariantDateFormat(Global.App.ServerDateTime.Date))))
          End With
          oSimpleRequest = New SimpleRequest("UpdateAdvContract", sCommand.ToString, Nothing)
          oRequestSet.Add(oSimpleRequest)
        End If

        ' This is added whenever an advertising customer record exists, whatever the three
        ' confirmation flags hold. The advertiser's primary agency always becomes the contract's
        ' agency.
        oUpdateRequest = New UpdateRequest
        With oUpdateRequest
          .TableName = "ADV_Customer"
          .AddColumn("PRIMARY_AGENCY_MAST_CUST_ID", Functions.QuoteString(Me.AgencyMasterCustomerId))
          .AddColumn("PRIMARY_AGENCY_SUB_CUST_ID", Me.AgencySubCustomerId.ToString)
          .AddColumn("MODOPER", Functions.QuoteString(Me.AddModOperatorAlias))
          .AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime)))
          .AddCondition(String.Format("MASTER_CUSTOMER_ID='{0}'", EscapeSqlText(Me.AdvertiserMasterCustomerId)))
          .AddCondition(String.Format("SUB_CUSTOMER_ID={0}", Me.AdvertiserSubCustomerId.ToString))
        End With
        oRequestSet.Add(oUpdateRequest)
      End If
      Return oRequestSet
    End Function

    Private Function IsAdvertiserAgencyRelationshipExists() As Boolean
      Dim oResult As IBusinessObject()
      Dim oFilter As ListDictionary
      Dim bIsExists As Boolean = False
      If Not AdvertiserCustomerInfo Is Nothing Then
        oFilter = New ListDictionary()
        With oFilter
          .Add("MasterCustomerId", AdvertiserMasterCustomerId)
          .Add("SubCustomerId", AdvertiserSubCustomerId)
          .Add("RelatedMasterCustomerId", AgencyMasterCustomerId)
          .Add("RelatedSubCustomerId", AgencySubCustomerId)
          .Add("RelationshipType", "Advertising")
          .Add("RelationshipCode", "Advertiser")
          .Add("ReciprocalCode", "Agency")
          .Add("EndDate", Date.MinValue)
        End With
        oResult = AdvertiserCustomerInfo.Relationships.FindAll(oFilter)
        bIsExists = Not (oResult IsNot Nothing AndAlso oResult.Length = 0)
      End If
      Return (bIsExists)
    End Function

    ''' <summary>
    ''' Doubles single quotes so that a value can be placed inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal Value As String) As String
      ' Nothing becomes an empty string. "a'b" becomes "a''b", so the value stays inside its
      ' quoted literal.
      If Value Is Nothing Then Return ""
      Return Value.Replace("'", "''")
    End Function
#End Region
  End Class
End Namespace
