' Market code master record holding an agency customer, a validity window and optional
' free-shipping settings. Validate runs the base checks, then the agency and date checks, then two
' free-shipping rules that each raise or clear their issue on every run.
' QualifiesForFreeShippingFlag controls whether FreeShippingId is editable and required, and
' SetReadOnlyAndRequired reapplies that after a flag change, a row build or a completed fill.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo
<Serializable()> Public Class MarketingMarketMaster
    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingMarketMaster

    #Region "Constructors"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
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

#Region "Private"

    Private Sub ValidateAgency()

        ' New and deleted records skip the agency check, so any agency issues already present stay
        ' as they are.
        If ObjectState = BusinessObjectState.ObjectNew Then
            Exit Sub
        End If

        If ObjectState = BusinessObjectState.ObjectDeleted Then
            Exit Sub
        End If


        ' If the agency fields are blank or resolve to a customer, the customer issue is cleared,
        ' and InvalidAgencyIssue is raised only when a resolved customer has RecordType T or is
        ' inactive. If the fields are filled but do not resolve, InvalidCustomerIssue is raised
        ' and the agency issue is cleared. AndAlso binds tighter than OrElse.
        If AgencyMasterCustomer.Length = 0 AndAlso AgencySubCustomer = 0 OrElse Not AgencyCustomerInfo Is Nothing Then
            ValidationIssues.Assert(False, New InvalidCustomerIssue(Me))
            ValidationIssues.Assert(Not AgencyCustomerInfo Is Nothing AndAlso (AgencyCustomerInfo.RecordType = "T" OrElse Not AgencyCustomerInfo.IsCustomerActive), New InvalidAgencyIssue(Me))
        Else
            ValidationIssues.Assert(True, New InvalidCustomerIssue(Me))
            ValidationIssues.Assert(False, New InvalidAgencyIssue(Me))
        End If

    End Sub

    Private Sub ValidateValidDates()
        ' No issue is raised while either date is MinValue; otherwise ValidFrom must be strictly
        ' earlier than ValidTo, so equal dates raise the issue.
        Me.ValidationIssues.Assert(Not (ValidTo = Date.MinValue OrElse ValidFrom = Date.MinValue OrElse ValidFrom < ValidTo),
                                       New ValidFromGreaterThanValidToIssue(Me))
    End Sub

    Private Sub SetReadOnlyAndRequired()
        ' FreeShippingId is editable and required only while the market qualifies for free
        ' shipping.
        Me.ReadOnly("FreeShippingId") = Not (QualifiesForFreeShippingFlag)
        Me.Required("FreeShippingId") = QualifiesForFreeShippingFlag
    End Sub

#End Region

    Private Enum TestEnum As Integer
        Adjustment          = 0
        Receipt             = 1
        Transfer            = 2
        TransferIn          = 3
        TransferOut         = 4
    End Enum

    #Region "Public"

    #Region "Validation"

    Public Overrides Sub Validate()

        MyBase.Validate()

        ValidateAgency()
        ValidateValidDates()

        If Not String.IsNullOrEmpty(FreeShippingId) AndAlso Not FreeShippingInfo Is Nothing Then
            ' The rule fails when it is not limited to market codes, when it starts after this
            ' market's ValidFrom, or when it has an end date before that ValidFrom. For example, a
            ' rule covering days 10 to 20 with a market starting on day 25 fails. An empty id, or
            ' an id with no matching rule, clears the issue.
            If Not FreeShippingInfo.MarketCodeOnlyFlag OrElse
                ValidFrom < FreeShippingInfo.ValidFromDate OrElse
                (FreeShippingInfo.ValidToDate <> Date.MinValue AndAlso ValidFrom > FreeShippingInfo.ValidToDate) Then
                InvalidPropertyValueIssue.Assert(True, Me, "FreeShippingId", "The free-shipping rule is not valid for this market code. Either the dates on free-shipping rule conflict with the market code valid from date or the free-shipping rule is not defined to require a market code.")
            Else
                InvalidPropertyValueIssue.Assert(False, Me, "FreeShippingId", "The free-shipping rule is not valid for this market code. Either the dates on free-shipping rule conflict with the market code valid from date or the free-shipping rule is not defined to require a market code.")
            End If
        Else
            InvalidPropertyValueIssue.Assert(False, Me, "FreeShippingId", "The free-shipping rule is not valid for this market code. Either the dates on free-shipping rule conflict with the market code valid from date or the free-shipping rule is not defined to require a market code.")
        End If

        'Assert that no product associated with the Market Details is ineligible for free shipping when QualifiesForFreeShippingFlag is true.
        'The check runs for new market codes, when QualifiesForFreeShippingFlag has changed, or when the Market Details collection is dirty.
        If QualifiesForFreeShippingFlag Then
            If IsNewObjectFlag OrElse IsPropertyValueChanged("QualifiesForFreeShippingFlag") OrElse CType(Me.Details, CALNENIX.API.Core.IBusinessObjectCollection).IsDirty Then
                ' Raised when any INV detail has a resolved ProductInfo that is not eligible for
                ' free shipping; details without ProductInfo are skipped.
                InvalidPropertyValueIssue.Assert(Not (From dtl As IMarketingMarketDetail In Me.Details Where dtl.SubsystemString = "INV" AndAlso Not dtl.ProductInfo Is Nothing AndAlso dtl.ProductInfo.EligibleForFreeShipping = False).FirstOrDefault() Is Nothing,
                    Me, "FreeShippingFlag", "The market code has been defined for product(s) not eligible for free shipping; therefore, the market code cannot be defined as qualified for free shipping.")
            Else
                ' Cleared rather than left over from an earlier run.
                InvalidPropertyValueIssue.Assert(False,
                    Me, "FreeShippingFlag", "The market code has been defined for product(s) not eligible for free shipping; therefore, the market code cannot be defined as qualified for free shipping.")
            End If
        Else
            InvalidPropertyValueIssue.Assert(False,
                Me, "FreeShippingFlag", "The market code has been defined for product(s) not eligible for free shipping; therefore, the market code cannot be defined as qualified for free shipping.")
        End If
    End Sub

    #End Region

#Region "Maintenance"

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' Reapplied after the base builds the row, so the state of FreeShippingId matches the
        ' flag.
        SetReadOnlyAndRequired()
    End Sub

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetReadOnlyAndRequired()
    End Sub
#End Region

    #Region "Properties"

    Public Overrides ReadOnly Property IsActive() As Boolean
        Get
            Return ActiveFlag
        End Get
    End Property

    Public Overrides ReadOnly Property IsCodeValid() As Boolean
        Get
            ' Uses date parts of the server clock, and a ValidTo of MinValue means open-ended; for
            ' example, a ValidTo of yesterday makes the code invalid.
            Return ValidFrom <= CDate(App.ServerDateTime).Date AndAlso
                   (ValidTo = Date.MinValue OrElse ValidTo >= CDate(App.ServerDateTime).Date)
        End Get
    End Property
    Public Overrides Property QualifiesForFreeShippingFlag As Boolean
        Get
            Return MyBase.QualifiesForFreeShippingFlag
        End Get
        Set(value As Boolean)
            MyBase.QualifiesForFreeShippingFlag = value
            ' Clearing goes through the overriding setter, and with an empty id its lookup issue
            ' is cleared too.
            If Not MyBase.QualifiesForFreeShippingFlag Then FreeShippingId = String.Empty
            SetReadOnlyAndRequired()
        End Set
    End Property
    Public Overrides Property FreeShippingId As String
        Get
            Return MyBase.FreeShippingId
        End Get
        Set(value As String)
            MyBase.FreeShippingId = value
            ' Raised when a non-empty id has no FreeShippingInfo. When a rule is found, the stored
            ' id is replaced by the one that rule carries.
            InvalidPropertyValueIssue.Assert(Not String.IsNullOrEmpty(MyBase.FreeShippingId) AndAlso FreeShippingInfo Is Nothing, Me, "Free Shipping Id")
            If Not FreeShippingInfo Is Nothing Then MyBase.FreeShippingId = FreeShippingInfo.FreeShippingId
        End Set
    End Property
#End Region


#End Region

End Class
End Namespace
