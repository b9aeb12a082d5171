Option Strict Off

Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.Functions

Namespace OrderInfo
<Serializable()> _
Public Class OrderDetailBadge
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailBadge

#Region " Member-Variable Declarations "
    Dim _PaidBadgeQuantity As Integer
    Dim _IsSystemChange As Boolean
    Dim _BadgeFields As IMeetingBadgeConfigDetails
    Dim _SetRequiredBasedOnBadgeConfiguration As Boolean = False
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the OrderDetailBadge class with serialization info.  
    ''' This is a constructor inherited from databound object
    ''' </summary>
    ''' <param name="info">Serialized object information</param>
    ''' <param name="context">Serialized object context</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>Initializes a new instance of the OrderDetailBadge class. This is a constructor inherited from databound object</summary> 
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>Initializes a new instance of the OrderDetailBadge class.</summary>
    ''' <param name="Container">The object container which holds the collection of object</param>
    ''' <remarks>This constructor is normally called by the container not directly by developers</remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    ''' <summary>Initializes a new instance of the OrderDetailBadge class.</summary>
    ''' <param name="Container">The object container which holds the collection of object</param>
    ''' <param name="Row">The data row the data of the object is populated from</param>
    ''' <remarks>This constructor is normally called by the container not directly by developers</remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>Initializes a new instance of the OrderDetailBadge class.</summary> 
    ''' <param name="Schema">The schema of the object to be created</param>
    ''' <remarks>This constructor is normally called by the top level object, business objects which extend this object</remarks>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region
#Region " Member-Variable Declarations "
    Dim _orderDetail As IOrderDetail = Nothing

#End Region
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        If _orderDetail Is Nothing Then
            If Not (Container.ParentObject Is Nothing) AndAlso (TypeOf (Container.ParentObject) Is IOrderDetail) Then
                _orderDetail = DirectCast(Container.ParentObject, IOrderDetail)
            Else
                Exit Sub
            End If
        End If
        ' Defaults are filled only for MTG and XBT lines whose container parent is an
        ' order detail.
        If Not (StringsEqual(_orderDetail.Subsystem, "MTG")) AndAlso Not (StringsEqual(_orderDetail.Subsystem, "XBT")) Then
            Exit Sub
        End If
        SetDefaultsFromOrderDetail(_orderDetail)
    End Sub
    Public Overrides Property BadgeTypeCode() As Core.ICode
        Get
            Return MyBase.BadgeTypeCode
        End Get
        Set(ByVal Value As Core.ICode)
            If IsNewObjectFlag Then
                If Not (_orderDetail Is Nothing) Then
                    If StringsEqual(_orderDetail.Subsystem, "MTG") OrElse StringsEqual(_orderDetail.Subsystem, "XBT") Then
                        ' Refill from the order only when a new badge on a meeting or exhibition
                        ' line switches from an existing type to SELF.
                        If Not (String.IsNullOrEmpty(BadgeTypeCode.Code)) Then
                            If Value.Code = "SELF" Then
                                SetDefaultsFromOrderDetail(_orderDetail)
                            End If
                        End If
                    End If
                End If
            End If
            ' Unknown codes are not stored. Only a change notice is raised, so bound views fall
            ' back to the current code.
            If Not (String.IsNullOrEmpty(BadgeTypeCode.List.Item(Value.Code).ToCodeObject.Code)) Then
                ' This must run before the base assignment, because the reset compares against the
                ' code still held.
                ResetBadgeDetailNames(Value.Code)
                MyBase.BadgeTypeCode = Value
            Else
                NotifyPropertyChanged("BadgeTypeCode")
            End If
        End Set
    End Property

    Public Overrides Property FirstName() As String
        Get
            Return MyBase.FirstName
        End Get
        Set(ByVal Value As String)
            MyBase.FirstName = Value
            ' Non-SELF badges keep FullName as "First Last", for example "Ann" and "Lee" give "Ann
            ' Lee". SELF badges keep the name built by GetFullName.
            If Not (BadgeTypeCode.Code = "SELF") Then
                FullName = MyBase.FirstName & " " & MyBase.LastName
            End If

        End Set
    End Property
    Public Overrides Property LastName() As String
        Get
            Return MyBase.LastName
        End Get
        Set(ByVal Value As String)
            MyBase.LastName = Value
            If Not (BadgeTypeCode.Code = "SELF") Then
                FullName = MyBase.FirstName & " " & MyBase.LastName
            End If
        End Set
    End Property

    Private Sub ResetBadgeDetailNames(ByVal badgeTypeCode As String)
        ' Only new badges are cleared, and only when moving to a different, non-SELF type. A SELF
        ' badge keeps the values filled from the ship customer.
        If Not (badgeTypeCode = "SELF") AndAlso Not (Me.BadgeTypeCode.Code = badgeTypeCode) AndAlso (Me.IsNewObjectFlag) Then
            Me.Nickname = String.Empty
            Me.FullName = String.Empty
            Me.CompanyName = String.Empty
            Me.City = String.Empty
            Me.State = String.Empty
            MyBase.FirstName = String.Empty
            Me.PrimaryJobTitle = String.Empty
            MyBase.LastName = String.Empty
        End If
    End Sub
    Public Overrides Sub SetDefaultsFromOrderDetail(ByVal oDetail As IOrderDetail)

        With Me
            If Not oDetail.ShipMasterCustomerId.Length = 0 Then

                If oDetail.ShipCustomer.FirstName.Length <> 0 Then
                    .FirstName = oDetail.ShipCustomer.FirstName
                End If

                ' This must follow the FirstName assignment. That setter can rebuild FullName as
                ' "First Last", and this overwrites it with the version that includes the middle
                ' name.
                .FullName = GetFullName(oDetail)

                ' XBT SHARE lines use the ship customer's own label name. All other lines use the
                ' primary employer, when there is one.
                If StringsEqual(oDetail.Subsystem, "XBT") AndAlso StringsEqual(oDetail.ProductTypeCodeString, "SHARE") Then
                    Me.SetCompanyName(oDetail.ShipCustomer.LabelName)
                ElseIf (Not oDetail.ShipCustomer.PrimaryEmployer Is Nothing) Then
                    Me.SetCompanyName(oDetail.ShipCustomer.PrimaryEmployer.LabelName)
                End If
                'Added to fix defect XBT 00009095- company name should be populated from order for inter-company orders.
                If StringsEqual(oDetail.Subsystem, "XBT") Then
                    If (Not StringsEqual(oDetail.ProductTypeCodeString, "SHARE")) Then
                        ' XBT non-SHARE lines where the ship customer differs from the bill
                        ' customer, in master or sub id, take the bill-to name instead. This
                        ' overrides the employer name set above.
                        If Not StringsEqual(oDetail.ShipMasterCustomerId, oDetail.OrderMaster.BillMasterCustomerId) OrElse (oDetail.ShipSubCustomerId <> oDetail.OrderMaster.BillSubCustomerId) Then
                            Me.SetCompanyName(oDetail.OrderMaster.BillToCustomer.LabelName)
                        End If
                    End If
                End If

                ' Look in the loaded addresses first. Fill the collection and retry only on a
                ' miss. If the address is still not found, city, state, postal code and country
                ' stay as they were.
                Dim ship As API.CustomerInfo.ICustomerAddressDetail = CType(oDetail.ShipCustomer.AddressDetails, Core.IBusinessObjectCollection).FindObject("CustomerAddressId", oDetail.ShipAddressId)
                If ship Is Nothing Then
                    CType(oDetail.ShipCustomer.AddressDetails, Core.IBusinessObjectCollection).Fill(False, True, False)
                    ship = CType(oDetail.ShipCustomer.AddressDetails, Core.IBusinessObjectCollection).FindObject("CustomerAddressId", oDetail.ShipAddressId)
                End If
                If Not ship Is Nothing Then
                    Dim address As API.CustomerInfo.ICustomerAddress
                    address = ship.Address
                    If Not address Is Nothing Then
                        .City = address.City
                        .State = address.State
                        .PostalCode = address.PostalCode
                        .CountryCode = address.CountryCode
                    End If
                End If
            Else
                'don't want to save anonymous badge if blank
                .FirstName = "Anonymous"
            End If

            .BadgeSeq = GetBadgeSeq()

            _IsSystemChange = True
            ' Only BADGE product lines produce a paid badge.
            .PaidFlag = (Not oDetail Is Nothing AndAlso StringsEqual(oDetail.ProductTypeCodeString, "BADGE"))
            .BadgeTypeCode.ValidateCode = False

            If String.IsNullOrEmpty(.BadgeTypeCode.Code) Then
                ' This sets the code object directly, bypassing the BadgeTypeCode setter, so names
                ' are not reset here.
                .BadgeTypeCode.Code = "SELF"
            End If

            'Populating Meeting Badge Config
            If oDetail.Product.MeetingBadgeConfigMasterId <> 0 Then
                'This should fix DEF00022001 - Default Meeting Badge Config Master is not populated for Registrant Badge 
                .MeetingBadgeConfigMasterId = oDetail.Product.MeetingBadgeConfigMasterId
            Else
                'If product level meeting badge config master did not exist then check to see if one has been set as default from meeting badge configuration maintenance form
                Dim meetingBadgeConfigMasterId As Long = CommonHelper.ExecuteSQLAndReturnSingleValue(Of Long)(String.Format("SELECT TOP 1 MTG_BADGE_CONFIG_MASTER_ID FROM MTG_BADGE_CONFIG_MASTER WHERE DEFAULT_FLAG='Y' AND ORG_ID={0} AND ORG_UNIT_ID={1}", QuoteString(oDetail.OrganizationId), QuoteString(oDetail.OrganizationUnitId)))
                ' The query yields 0 when no default config exists, and the current id is then
                ' kept. The product-level config always takes precedence over this organization
                ' default.
                If meetingBadgeConfigMasterId > 0 Then
                    .MeetingBadgeConfigMasterId = meetingBadgeConfigMasterId
                End If
            End If

            If oDetail.ShipCustomer.Nickname.Length <> 0 Then
                .Nickname = oDetail.ShipCustomer.Nickname
            End If
            If oDetail.ShipCustomer.LastName.Length <> 0 Then
                Dim value As Object = oDetail.ShipCustomer.LastName
                ' The base property is set, so the LastName setter does not rebuild FullName
                ' without the middle name while a non-SELF code is still held.
                MyBase.LastName = value
                If String.Compare(.LastName, value) <> 0 Then
                    MyBase.LastName = value
                End If
            End If
            If oDetail.ShipCustomer.PrimaryJobTitle.Length <> 0 Then
                .PrimaryJobTitle = oDetail.ShipCustomer.PrimaryJobTitle
            End If
            'Populating Rate Code
            If Not (oDetail.Product.RateCodes Is Nothing) Then
                .RateCodeString = oDetail.RateCodeString
            End If
            'Populate RELATED_PRODUCT_ID field.
            If oDetail.Subsystem = "MTG" Then
                ' Child lines, whose line number differs from the related line, point to the
                ' parent's product when a parent exists. Otherwise the line's own product is used.
                If oDetail.OrderLineNumber <> oDetail.RelatedLineNumber AndAlso Not oDetail.ParentDetail Is Nothing Then
                    .RelatedProductId = oDetail.ParentDetail.ProductId
                Else
                    .RelatedProductId = oDetail.ProductId
                End If
            End If

        End With

    End Sub
    Private Sub SetCompanyName(ByVal CompanyName As String)
        With Me
            .CompanyName = CompanyName
            If String.Compare(.CompanyName, CompanyName) <> 0 Then
                .CompanyName = CompanyName
            End If
        End With
    End Sub
    Public Overrides Sub SetRequiredBasedOnBadgeConfiguration()
        If (_SetRequiredBasedOnBadgeConfiguration = False) Then
            ' The flag is set only once a config id and fields exist. A call made before that is
            ' retried later. The id check runs first, so BadgeFields is never cached for id 0.
            If ((Me.MeetingBadgeConfigMasterId > 0) AndAlso (Me.BadgeFields.Count > 0)) Then
                _SetRequiredBasedOnBadgeConfiguration = True
                For Each detail As IMeetingBadgeConfigDetail In Me.BadgeFields
                    ' The match ignores case. Field codes not listed leave their Required state
                    ' unchanged.
                    Select Case detail.BadgeFieldCodeString.ToUpper
                        Case "BADGE_TYPE_CODE"
                            Me.Required("BadgeTypeCode") = detail.RequiredFlag
                        Case "FIRST_NAME"
                            Me.Required("FirstName") = detail.RequiredFlag
                        Case "FULL_NAME"
                            Me.Required("FullName") = detail.RequiredFlag
                        Case "LAST_NAME"
                            Me.Required("LastName") = detail.RequiredFlag
                        Case "NICKNAME"
                            Me.Required("Nickname") = detail.RequiredFlag
                        Case "PRIMARY_JOB_TITLE"
                            Me.Required("PrimaryJobTitle") = detail.RequiredFlag
                        Case "RATE_CODE"
                            Me.Required("RateCode") = detail.RequiredFlag
                        Case "COMPANY_NAME"
                            Me.Required("CompanyName") = detail.RequiredFlag
                        Case "CITY"
                            Me.Required("City") = detail.RequiredFlag
                        Case "STATE"
                            Me.Required("State") = detail.RequiredFlag
                        Case "COUNTRY_CODE"
                            Me.Required("CountryCode") = detail.RequiredFlag
                    End Select
                Next
            End If
        End If
    End Sub
    Private Function GetFullName(ByVal oDetail As IOrderDetail) As String
        'lifted from old vb6 presentation layer
        Dim builtName As New System.Text.StringBuilder
        With oDetail.ShipCustomer
            ' An empty middle name gives "Ann Lee". With a middle name of "B" the result is "Ann B
            ' Lee".
            If .MiddleName.Length = 0 Then
                builtName.Append(.FirstName & " " & .LastName)
            Else
                builtName.Append(.FirstName & " " & .MiddleName & " " & .LastName)
            End If
        End With
        Return builtName.ToString
    End Function
    ''' <summary>
    ''' Picks the next badge number for the container. Returns 1 when the container is empty, or
    ''' when an unnumbered badge comes before any numbered one. Unnumbered badges found after a
    ''' numbered one are skipped. Otherwise it returns the highest number plus one.
    ''' </summary>
    Private Function GetBadgeSeq() As Integer

        Dim maxBadgeSeq As Integer
        Dim maxBadgeSeqArray As New ArrayList
        Dim isDeletedBadgeSeq As Boolean = False
        Dim currentBadgeRow As DataRow
        Dim index As Short
        Dim badgeSeqs As IOrderDetailBadges = CType(Me.Container, IOrderDetailBadges)
        If badgeSeqs.Count > 0 Then

            For index = 0 To badgeSeqs.Count - 1
                If Not (badgeSeqs.Item(index).BadgeSeq > 0) Then
                    If maxBadgeSeqArray.Count = 0 Then
                        Return maxBadgeSeq + 1
                    End If
                Else
                    maxBadgeSeqArray.Add(badgeSeqs.Item(index).BadgeSeq)
                End If
            Next
        Else
            Return maxBadgeSeq + 1
        End If

        maxBadgeSeqArray.Sort()
        maxBadgeSeq = maxBadgeSeqArray(maxBadgeSeqArray.Count - 1)
        maxBadgeSeq = maxBadgeSeq + 1
        'code to find available badge seq based on the assumption that the badge seq will never be heavily deleted. It is just to fix an edge where a single order has multiple reg orders (default) and a meeting order
        'in the order form and then delete the meeting order later. In this case the badge seqs of the reg orders are already taken because deleted records 
        'are not flushed from the collection before they are sent over to the SB to be deleted from the database

        Dim dataTable As DataTable =
            CType(Me.Container, IOrderDetailBadges).Dataset.Tables("ORDER_DETAIL_BADGE").GetChanges(DataRowState.Deleted)
        
        If Not IsNothing(dataTable) Then
            For index = 0 To dataTable.Rows.Count - 1
                currentBadgeRow = dataTable.Rows(index)

                ' Deleted rows only expose their values through the Original version.
                If currentBadgeRow("badge_seq", DataRowVersion.Original) = maxBadgeSeq Then
                    isDeletedBadgeSeq = True
                    Exit For
                End If
            Next
        End If


        If isDeletedBadgeSeq Then
            ' Deleted rows stay in the table until saved, so their numbers are still taken. If
            ' max+1 was used by a deleted row, skip past all deleted rows. For example, live 1 and
            ' 2 with deleted 3 and 4 gives 3 + 2 = 5.
            Return maxBadgeSeq + dataTable.Rows.Count
        End If
        

        Return maxBadgeSeq



    End Function


    Public Overrides Property PaidBadgeQuantity() As Integer
        Get
            ' Zero is read as 1 and stored back, so setting 0 later reads as 1.
            If _PaidBadgeQuantity = 0 Then
                _PaidBadgeQuantity = 1
            End If
            Return _PaidBadgeQuantity

        End Get
        Set(ByVal Value As Integer)
            _PaidBadgeQuantity = Value
        End Set
    End Property

    Public Overrides ReadOnly Property BadgeFields() As IMeetingBadgeConfigDetails
        Get
            ' Loaded once and cached, using the config master id present at first access. A later
            ' change to MeetingBadgeConfigMasterId does not reload it.
            If _BadgeFields Is Nothing Then
                Dim xCol As IMeetingBadgeConfigDetails
                Dim strSB As New StringBuilder
                
                xCol = CType(Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingBadgeConfigDetails"), IMeetingBadgeConfigDetails)

                strSB = New StringBuilder
                With strSB
                    .Append(" MTG_BADGE_CONFIG_MASTER_ID =   ")
                    .Append(MeetingBadgeConfigMasterId)
                End With


                CType(xCol, Core.IBusinessObjectCollection).Filter.Add(New Core.FilterItem(strSB.ToString))
                CType(xCol, Core.IBusinessObjectCollection).Fill(True)

                _BadgeFields = xCol
            End If
            Return _BadgeFields
        End Get
    End Property


End Class 'OrderDetailBadge 
End Namespace
