' Represents one customer or prospect entry on a marketing list. Setting MasterCustomerId or
' ProspectId nulls the other ID and copies the name, formatted address and, for customers, the
' customer type from the looked-up record. It then copies usage flags and numbers from the parent
' list. Validate adds the entry to the parent list master's counters once while the entry is new,
' and CanDelete subtracts them once; the two private flags stop repeated calls from adjusting them
' again. Both members also compare the list's expiration date with the server date.
Imports System.ComponentModel
Imports System.Resources
Imports System.Web.HttpUtility
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation
Imports Assert = CALNENIX.API.Core.Validation.Assert

Namespace MarketingInfo

  <Serializable()>
  Public Class MarketingListDetail
    Inherits Generated.MarketingInfo.MarketingListDetail

    ''' <summary>
    ''' Set once Validate has added this entry's counts to the parent list master, so later Validate
    ''' calls on the same instance add nothing more.
    ''' </summary>
    Private _ListCountsAdded As Boolean
    ''' <summary>
    ''' Set once CanDelete has subtracted this entry's counts, so reading the property repeatedly
    ''' subtracts them only one time.
    ''' </summary>
    Private _ListCountsRemoved As Boolean

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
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

#End Region

    ''' <summary>
    ''' Returns False without touching the counts when the list's expiration date is set and earlier
    ''' than today's server date. For a list expiring on day N, a read on day N passes the check
    ''' because the dates are equal, while a read on day N+1 returns False.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete() As Boolean
      Get
        ' List expires at midnight of Expiration Date; changes are allowed through the end of the current date
        ListExpired.Assert(False, Me)

        ' DateTime.MinValue means no expiration date was set, so such a list is never treated as
        ' expired here.
        If MarketingListInfo IsNot Nothing AndAlso MarketingListInfo.ListExpirationDate <> DateTime.MinValue Then
          If MarketingListInfo.ListExpirationDate < [Global].ServerDateTime.Date Then
            Return False
          End If
        End If

        ' When the date check passes, this entry's counts are taken off the parent list before the
        ' base rule decides, once only, however often the property is read.
        If Not _ListCountsRemoved Then
          UpdateListCounts(-1)
          _ListCountsRemoved = True
        End If
        Return MyBase.CanDelete
      End Get
    End Property

    ''' <summary>
    ''' The name is read from the customer record when a master customer ID is present, and from the
    ''' prospect record otherwise. An ID whose record doesn't load gives an empty string, and the
    ''' stored base value is returned only when neither ID is set.
    ''' </summary>
    Public Overrides Property CustomerProspectName() As String
      Get
        If MasterCustomerId IsNot Nothing AndAlso MasterCustomerId <> "" Then
          If CustomerInfo IsNot Nothing Then
            Return CustomerInfo.LabelName
          Else
            Return String.Empty
          End If
        Else
          If ProspectId IsNot Nothing AndAlso ProspectId <> "" Then
            If ProspectInfo IsNot Nothing Then
              Return ProspectInfo.LabelName
            Else
              Return String.Empty
            End If
          End If
        End If
        Return MyBase.CustomerProspectName
      End Get
      Set(ByVal value As String)
        MyBase.CustomerProspectName = value
      End Set
    End Property

    ''' <summary>
    ''' Follows the same order as the name: the customer's primary address detail plus its formatted
    ''' address, else the prospect's detail plus address, else the stored base value when no ID is
    ''' set.
    ''' </summary>
    Public Overrides Property CustomerProspectAddress() As String
      Get
        If MasterCustomerId IsNot Nothing AndAlso MasterCustomerId <> "" Then
          If CustomerInfo IsNot Nothing AndAlso CustomerInfo.PrimaryAddress IsNot Nothing Then
            Return CustomerInfo.PrimaryAddress.FormattedDetail +
                   CustomerInfo.PrimaryAddress.Address.FormattedAddress
          Else
            Return String.Empty
          End If
        Else
          If ProspectId IsNot Nothing AndAlso ProspectId <> "" Then
            If ProspectInfo IsNot Nothing Then
              Return ProspectInfo.FormattedDetail + ProspectInfo.FormattedAddress
            Else
              Return String.Empty
            End If
          End If
        End If
        Return MyBase.CustomerProspectAddress
      End Get
      Set(ByVal value As String)
        MyBase.CustomerProspectAddress = value
      End Set
    End Property

    Public Overrides Property MasterCustomerId() As String
      Get
        Return MyBase.MasterCustomerId
      End Get
      Set(ByVal value As String)
        ' A customer ID and a prospect ID are exclusive on an entry, so assigning a customer
        ' clears any prospect ID before the new value is stored.
        If ProspectId IsNot Nothing AndAlso Not StringsEqual(ProspectId, "") Then Me.SetNull("ProspectId")
        MyBase.MasterCustomerId = value
        ' The name and address are stored from the customer record, so they persist in the base
        ' fields that the getters fall back to.
        If Me.CustomerInfo IsNot Nothing Then
          Me.CustomerProspectName = Me.CustomerInfo.LabelName
          If Me.CustomerInfo.PrimaryAddress IsNot Nothing Then
            Me.CustomerProspectAddress = Me.CustomerInfo.PrimaryAddress.FormattedDetail + Me.CustomerInfo.PrimaryAddress.Address.FormattedAddress
          End If

          ' MasterCustomerID is proper even if Customer is a household member; in this case, use H as the customer
          ' type
          If StringsEqual(Me.CustomerInfo.CustomerClassCodeString, "HOUSEHOLD") Then
            CustomerTypeCode = "H"
          Else
            Me.CustomerTypeCode = Me.CustomerInfo.RecordType
          End If
        End If

        ' get default values from parent list
        Me.SetDefaultValuesFromParentList()
      End Set
    End Property

    Public Overrides Property ProspectId() As String
      Get
        Return MyBase.ProspectId
      End Get
      Set(ByVal value As String)
        ' Mirrors the MasterCustomerId setter: it clears the customer ID, then stores the
        ' prospect's label name and address.
        If MasterCustomerId IsNot Nothing AndAlso Not StringsEqual(MasterCustomerId, "") Then Me.SetNull("MasterCustomerId")
        MyBase.ProspectId = value
        If ProspectInfo IsNot Nothing Then
          Me.CustomerProspectName = Me.ProspectInfo.LabelName
          Me.CustomerProspectAddress = Me.ProspectInfo.FormattedDetail + Me.ProspectInfo.FormattedAddress
        End If

        ' get default values from parent list
        Me.SetDefaultValuesFromParentList()
      End Set
    End Property


#Region "Validation"

    Public Overrides Sub Validate()
      ' List expires at midnight of Expiration Date; changes are allowed through the end of the current date
      ListExpired.Assert(False, Me)

      ListMasterDoesNotExistForDetailDefined.Assert(False, Me, "")

      ' Only entries still flagged as new add themselves to the parent list counts, and only once.
      If Me.IsNewObjectFlag AndAlso Not _ListCountsAdded Then
        UpdateListCounts(1)
        _ListCountsAdded = True
      End If

      ' Fills a missing customer type from the customer record before base validation, using the
      ' same household rule as the MasterCustomerId setter.
      If Me.MasterCustomerId.Length > 0 AndAlso
          Me.CustomerTypeCode.Length = 0 AndAlso
          Me.CustomerInfo IsNot Nothing Then
        ' MasterCustomerID is proper even if Customer is a household member; in this case, use H as the customer
        ' type
        If StringsEqual(Me.CustomerInfo.CustomerClassCodeString, "HOUSEHOLD") Then
          CustomerTypeCode = "H"
        Else
          Me.CustomerTypeCode = Me.CustomerInfo.RecordType
        End If
      End If

      ' Base validation runs before the list-level checks below, so its issues are raised even for
      ' an expired or missing list.
      MyBase.Validate()

      ' With no parent list, the missing-list issue is raised and the customer/prospect checks are
      ' skipped.
      If MarketingListInfo Is Nothing Then
        ListMasterDoesNotExistForDetailDefined.Assert(MarketingListInfo Is Nothing, Me, "list")
      Else
        ' List expires at midnight of Expiration Date; changes are allowed through the end of the current date
        If MarketingListInfo.ListExpirationDate <> DateTime.MinValue Then
          If MarketingListInfo.ListExpirationDate < [Global].ServerDateTime.Date Then
            ListExpired.Assert(True, Me)
            ' An expired list ends validation here, so the customer/prospect checks don't run.
            Exit Sub
          End If
        End If

        IsCustomerProspectValid()
      End If
    End Sub

#End Region

    ''' <summary>
    ''' Adjusts the parent list master's counters by intAddCount: 1 from Validate and -1 from
    ''' CanDelete. A customer entry moves the household counter when its type is H, and the customer
    ''' counter otherwise. A prospect entry moves both the prospect counter and the new-prospect
    ''' counter, and RecordsUploaded always moves. For example, a type-H customer with -1 lowers
    ''' HouseholdsReferenced and RecordsUploaded by one each. Nothing changes when the parent isn't
    ''' a list master.
    ''' </summary>
    Private Sub UpdateListCounts(ByVal intAddCount As Integer)
      If ParentObject IsNot Nothing AndAlso TypeOf (ParentObject) Is API.MarketingInfo.IMarketingListMaster Then
        Dim objMarketingListMaster As API.MarketingInfo.IMarketingListMaster = CType(ParentObject, API.MarketingInfo.IMarketingListMaster)
        If MasterCustomerId.Length > 0 Then
          If CustomerTypeCode = "H" Then
            objMarketingListMaster.HouseholdsReferenced = objMarketingListMaster.HouseholdsReferenced + intAddCount
          Else
            objMarketingListMaster.CustomersReferenced = objMarketingListMaster.CustomersReferenced + intAddCount
          End If
        End If
        If ProspectId.Length > 0 Then
          objMarketingListMaster.ProspectsReferenced = objMarketingListMaster.ProspectsReferenced + intAddCount
          objMarketingListMaster.NewProspectsAdded = objMarketingListMaster.NewProspectsAdded + intAddCount
        End If
        objMarketingListMaster.RecordsUploaded = objMarketingListMaster.RecordsUploaded + intAddCount
      End If
    End Sub

    Private Sub IsCustomerProspectValid()
      ' Raises the invalid issue when the entry has neither a customer ID nor a prospect ID.
      InvalidCustomerProspect.Assert((MasterCustomerId Is Nothing OrElse MasterCustomerId = "") AndAlso (ProspectId Is Nothing OrElse ProspectId = ""), Me)

      CheckIfCustomerAndPropectBothAdded()

      If (MasterCustomerId IsNot Nothing AndAlso MasterCustomerId <> "") Then
      ElseIf ProspectId IsNot Nothing AndAlso ProspectId <> "" Then
      End If
    End Sub

    ''' <summary>
    ''' Asserts the issue true when both IDs are filled and false otherwise, so on each validation
    ''' it follows the current values.
    ''' </summary>
    Private Sub CheckIfCustomerAndPropectBothAdded()
      If (MasterCustomerId IsNot Nothing AndAlso MasterCustomerId <> "") AndAlso
           (ProspectId IsNot Nothing AndAlso ProspectId <> "") Then
        InvalidCustomerProspectID.Assert(True, Me)
      Else
        InvalidCustomerProspectID.Assert(False, Me)
      End If
    End Sub

    ''' <summary>
    ''' Copies the parent list's usage settings onto the entry. After upper-casing, a usage limit
    ''' code other than LIMITED or UNLIMITED leaves UnlimitedUseFlag unchanged, and a missing list
    ''' leaves every field unchanged.
    ''' </summary>
    Private Sub SetDefaultValuesFromParentList()
      If MarketingListInfo Is Nothing Then Return
      If StringsEqual(MarketingListInfo.UsageLimitCodeString.ToUpper, "LIMITED") Then
        UnlimitedUseFlag = False
      ElseIf StringsEqual(MarketingListInfo.UsageLimitCodeString.ToUpper, "UNLIMITED") Then
        UnlimitedUseFlag = True
      End If

      MailUseFlag = MarketingListInfo.MailUseFlag
      FaxUseFlag = MarketingListInfo.FaxUseFlag
      PhoneUseFlag = MarketingListInfo.PhoneUseFlag
      EmailUseFlag = MarketingListInfo.EmailUseFlag
      CombinedUseFlag = MarketingListInfo.CombinedUseFlag
      MailUseNumber = MarketingListInfo.MailUseNumber
      PhoneUseNumber = MarketingListInfo.PhoneUseNumber
      FaxUseNumber = MarketingListInfo.FaxUseNumber
      EmailUseNumber = MarketingListInfo.EmailUseNumber
      CombinedUseNumber = MarketingListInfo.CombinedUseNumber
    End Sub

  End Class

End Namespace
