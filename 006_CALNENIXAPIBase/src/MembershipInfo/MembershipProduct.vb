' Defines the membership product business object on top of its generated base class. Setting
' ProductId, MemberGroup or Level1 clears the "Product" child's filled state, checks the product
' and group detail again, and updates validation issues and default masks. SetDefaults and
' OnFillComplete set which of DefaultStartMask, DefaultEndMask and AssociateClassCode are required
' or read-only, based on whether the product type is "CAC". The remaining members run row-count
' queries for member totals, build a cached Level1 code list, and work out membership start and
' end dates from the start and end masks.
Imports CALNENIX.API.Base.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace MembershipInfo
    <Serializable>
    Public Class MembershipProduct : Inherits CALNENIX.API.Generated.MembershipInfo.MembershipProduct

        ''' <summary>
        ''' Deserialization constructor; it hands the stored state straight to the generated base
        ''' class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Builds the object from an existing data row inside its owning collection.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Member group and product type code in effect when Level1List last built its list. The
        ''' Level1List getter compares them with the current values to decide whether the cached
        ''' list can be reused.
        ''' </summary>
        Dim _MemberGroup As String = ""
        Dim _ProductTypeCode As String = ""

        ''' <summary>
        ''' A product that already resolves supplies its member group's default masks. Without a
        ''' product, the organization and unit come from the current business context instead.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            If Me.Product IsNot Nothing Then
                Me.DefaultEndMask = Me.Product.MemberGroup.DefaultEndMask
                Me.DefaultStartMask = Me.Product.MemberGroup.DefaultStartMask
            Else
                Me.OrganizationId = Me.BusinessContext.OrgId
                Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId
            End If

            ' "CAC" products reverse the usual rule: the start and end masks become optional and
            ' AssociateClassCode becomes required. SetFieldsReadonlyAndRequired sets these flags
            ' again after a fill.
            Me.Required("DefaultStartMask") = Not (Me.MemberProductInfo IsNot Nothing AndAlso StringsEqual(Me.MemberProductInfo.ProductTypeCodeString, "CAC"))
            Me.Required("DefaultEndMask") = Not (Me.MemberProductInfo IsNot Nothing AndAlso StringsEqual(Me.MemberProductInfo.ProductTypeCodeString, "CAC"))
            Me.Required("AssociateClassCode") = Me.MemberProductInfo IsNot Nothing AndAlso StringsEqual(Me.MemberProductInfo.ProductTypeCodeString, "CAC")
            ' Here AssociateClassCode is editable for type "CAC" or "A". After a fill,
            ' SetFieldsReadonlyAndRequired leaves it editable only for "CAC".
            Me.ReadOnly("AssociateClassCode") = Not (Me.MemberProductInfo IsNot Nothing AndAlso StringInArr(Me.MemberProductInfo.ProductTypeCodeString, "CAC", "A"))
        End Sub

#Region "Properties"

        Public Overrides Property Level1 As String
            Get
                Return MyBase.Level1
            End Get
            Set(value As String)
                ' Runs only when the value really changes, so setting the same Level1 again does
                ' not reload the group details or change validation issues.
                If Not StringsEqual(MyBase.Level1, value) Then
                    MyBase.Level1 = value

                    ' The Product child must be marked unfilled before IsKeyValid reads Product.
                    ' Otherwise the check would use the product loaded before the change.
                    RefreshChildObject("Product")
                    ' If no product resolves, IsKeyValid has already asserted InvalidProductIssue.
                    ' The setter returns before reading Product.MemberGroup, which would fail on a
                    ' missing product.
                    If Not IsKeyValid(Me.Level1) Then
                        Return
                    End If

                    Dim dtls As IMembershipGroupDetails = Me.Product.MemberGroup.Details
                    ' Loads the group's Details before the lookup, so FindObject searches the
                    ' stored details and not an empty collection.
                    Me.Product.MemberGroup.Children("Details").Fill(False, True, False)

                    Dim dtl As IMembershipGroupDetail = DirectCast(Me.Product.MemberGroup.Details.FindObject("Level1", value), IMembershipGroupDetail)

                    ' The Level1 issue is added when the value matches no group detail. It is
                    ' removed by key once a later value matches, so at most one such issue is kept
                    ' per object.
                    If dtl Is Nothing Then
                        Me.ValidationIssues.Add(New InvalidLevel1Issue(Me, value))
                    Else
                        Dim key As String = InvalidLevel1Issue.GetKey(Me)
                        If Me.ValidationIssues.Contains(key) Then
                            Me.ValidationIssues.Remove(key)
                        End If
                    End If
                End If

            End Set
        End Property

        Public Overrides ReadOnly Property MembershipGroupDetail As CALNENIX.API.MembershipInfo.IMembershipGroupDetail
            Get
                Dim _product As CALNENIX.API.ProductInfo.IProduct = Nothing
                If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProduct Then
                    _product = Me.ParentObject
                Else
                    _product = Me.Product
                End If
                If _product IsNot Nothing AndAlso _product.MemberGroup IsNot Nothing Then
                    If _product.MemberGroup.Details.Count > 0 Then
                    End If
                End If

                Return MyBase.MembershipGroupDetail
            End Get
        End Property

        Public Overrides Property MemberGroup As ICode
            Get
                Return MyBase.MemberGroup
            End Get
            Set(value As ICode)
                ' While ProductId is still 0, the assigned group is discarded and the base value
                ' stays unchanged. ProductId therefore has to be set before MemberGroup.
                If Me.ProductId = 0 Then

                Else
                    MyBase.MemberGroup = value

                    ' Only a non-empty code triggers a reload. A Nothing or empty group is stored
                    ' with no product check and no mask update.
                    If value IsNot Nothing AndAlso value.Code IsNot Nothing AndAlso value.Code.Length > 0 Then
                        Me.RefreshChildObject("Product")
                        If Not IsKeyValid(value.Code) Then
                            ' If the product does not resolve after the refresh, the group code is
                            ' cleared instead of the whole assignment being rolled back.
                            Me.MemberGroup.Code = ""
                        End If
                        If Me.Product IsNot Nothing Then
                            If Me.Product.MemberGroup IsNot Nothing Then
                                ' The object's masks are overwritten from the product's member
                                ' group each time a valid group is set, so masks entered earlier
                                ' are lost.
                                Me.DefaultEndMask = Me.Product.MemberGroup.DefaultEndMask
                                Me.DefaultStartMask = Me.Product.MemberGroup.DefaultStartMask
                            End If
                        End If
                    Else
                    End If

                End If
            End Set
        End Property


        Public Overrides Property ProductId As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(value As Long)
                ' ProductId can only change while the object is New. Assignments in any other
                ' state are silently ignored.
                If Me.ObjectState = BusinessObjectState.[New] Then
                    MyBase.ProductId = value
                    Me.RefreshChildObject("Product")
                    ' If the new id does not resolve to a product, it is reset to 0 and IsKeyValid
                    ' records an InvalidProductIssue. The id is passed to that issue as a string.
                    If Not IsKeyValid(CStr(Me.ProductId)) Then
                        MyBase.ProductId = 0
                    End If
                End If
            End Set
        End Property


        Public Overrides Property SubgroupMasterCustomer As String
            Get
                Return MyBase.SubgroupMasterCustomer
            End Get
            Set(value As String)
                MyBase.SubgroupMasterCustomer = value


                ' An empty value skips the customer lookup, so any earlier InvalidCustomerIssue
                ' stays in place.
                If value.Length > 0 Then
                    ' Clears the SubGroupCustomer child's filled state so that IsCustomerValid
                    ' checks the customer for the new value.
                    RefreshChildObject("SubGroupCustomer")

                    If Not IsCustomerValid() Then
                        ValidationIssues.Add(New InvalidCustomerIssue(Me, value, Me.SubgroupSubCustomer, "Sub Group Customer"))
                    Else
                        Dim key As String = InvalidCustomerIssue.GetKey(Me)
                        If Me.ValidationIssues.Contains(key) Then
                            Me.ValidationIssues.Remove(key)
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property SubgroupSubCustomer As Integer
            Get
                Return MyBase.SubgroupSubCustomer
            End Get
            Set(value As Integer)
                MyBase.SubgroupSubCustomer = value


                ' The check needs both parts of the customer key: a non-empty master customer and
                ' a sub-customer number above 0. Otherwise the value is stored and nothing is
                ' checked.
                If Me.SubgroupMasterCustomer.Length > 0 AndAlso value > 0 Then
                    RefreshChildObject("SubGroupCustomer")

                    If Not IsCustomerValid() Then
                        ValidationIssues.Add(New InvalidCustomerIssue(Me, Me.SubgroupMasterCustomer, value, "Sub Group Customer"))
                    Else
                        Dim key As String = InvalidCustomerIssue.GetKey(Me)
                        If Me.ValidationIssues.Contains(key) Then
                            Me.ValidationIssues.Remove(key)
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Counts ORDER_DETAIL rows joined to MBR_PRODUCT on product_id. The rows must have
        ''' subsystem "MBR" and line status "A", and must match this product's subgroup customer,
        ''' member group, all three levels, and the context's organization and unit. Both cycle
        ''' dates are compared with today's server date using the operators shown. The result is the
        ''' first cell of the first row. If the query fails or returns no rows, the getter ends
        ''' without a Return and yields 0.
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubGroupProductCurrentActiveMemberCount As Integer
            Get
                Dim request As New RowCountRequest("TotalSubGroupProductCurrentActiveMemberCount")
                request.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                request.Tables.Add("MBR_PRODUCT", "MBR_PRODUCT")
                Dim join As New TableJoin("OD_MP", "ORDER_DETAIL", "MBR_PRODUCT")
                join.ColumnJoins.Add("product_id", "product_id", QueryOperatorType.Equal)
                request.TableJoins.Add(join)
                request.QueryParameters.Add("ORDER_DETAIL", "CYCLE_BEGIN_DATE", "CYCLE_BEGIN_DATE", App.ServerDateTime.Date, System.Data.ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual)
                request.QueryParameters.Add("ORDER_DETAIL", "CYCLE_END_DATE", "CYCLE_END_DATE", App.ServerDateTime.Date, System.Data.ParameterDirection.Input, QueryOperatorType.LessThanOrEqual)
                request.QueryParameters.Add("ORDER_DETAIL", "SUBSYSTEM", "SUBSYSTEM", "MBR")
                request.QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "A")
                request.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_MAST_CUST", "SUBGROUP_MAST_CUST", SubgroupMasterCustomer)
                request.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_SUB_CUST", "SUBGROUP_SUB_CUST", SubgroupSubCustomer)
                request.QueryParameters.Add("MBR_PRODUCT", "MBR_GROUP", "MBR_GROUP", MemberGroupString)
                request.QueryParameters.Add("MBR_PRODUCT", "LEVEL1", "LEVEL1", Level1)
                request.QueryParameters.Add("MBR_PRODUCT", "LEVEL2", "LEVEL2", Level2)
                request.QueryParameters.Add("MBR_PRODUCT", "LEVEL3", "LEVEL3", Level3)
                request.QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", BusinessContext.OrgId)
                request.QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", BusinessContext.OrgUnitId)
                Dim res As IQueryResult = App.Execute(request)
                If res.Success Then
                    If res.DataSet.Tables(0).Rows.Count > 0 Then
                        Return CInt(res.DataSet.Tables(0).Rows(0)(0))
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same join and cycle-date filter as the active count, but with line status "P". It
        ''' filters only on the subgroup customer, with no member group or level filters. As there,
        ''' a failed or empty result yields 0.
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubGroupProductProformaMemberCount As Integer
            Get
                Dim rowCntReq As New RowCountRequest("TotalSubGroupProductProformaMemberCount")
                rowCntReq.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                rowCntReq.Tables.Add("MBR_PRODUCT", "MBR_PRODUCT")
                Dim join As New TableJoin("OD_MP", "ORDER_DETAIL", "MBR_PRODUCT")
                join.ColumnJoins.Add("product_id", "product_id", QueryOperatorType.Equal)
                rowCntReq.TableJoins.Add(join)
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", BusinessContext.OrgId)
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", BusinessContext.OrgUnitId)
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "SUBSYSTEM", "SUBSYSTEM", "MBR")
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "P")
                rowCntReq.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_MAST_CUST", "SUBGROUP_MAST_CUST", SubgroupMasterCustomer)
                rowCntReq.QueryParameters.Add("MBR_PRODUCT", "SUBGROUP_SUB_CUST", "SUBGROUP_SUB_CUST", SubgroupSubCustomer)
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "CYCLE_BEGIN_DATE", "CYCLE_BEGIN_DATE", App.ServerDateTime.Date, System.Data.ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual)
                rowCntReq.QueryParameters.Add("ORDER_DETAIL", "CYCLE_END_DATE", "CYCLE_END_DATE", App.ServerDateTime.Date, System.Data.ParameterDirection.Input, QueryOperatorType.LessThanOrEqual)
                Dim res As IQueryResult = App.Execute(rowCntReq)
                If res.Success Then
                    If res.DataSet.Tables(0).Rows.Count > 0 Then
                        Return CInt(res.DataSet.Tables(0).Rows(0)(0))
                    End If
                End If

            End Get
        End Property



        ''' <summary>
        ''' Reads the code from the resolved Product and gives an empty string when there is none.
        ''' </summary>
        Public Overrides ReadOnly Property ProductCode As String
            Get
                If Me.Product IsNot Nothing Then
                    Return Me.Product.ProductCode
                Else
                    Return String.Empty
                End If
            End Get
        End Property


        Public Overrides Property Level1List As ICodeList
            Get
                ' The cached list is reused only when it has at least one entry and neither the
                ' member group nor the product's type code has changed since it was built. An
                ' empty cached list is always rebuilt.
                If MyBase.Level1List IsNot Nothing AndAlso MyBase.Level1List.Count >= 1 Then
                    If MemberGroupString = _MemberGroup AndAlso StringsEqual(Me.Product.ProductTypeCodeString, _ProductTypeCode) Then
                        Return MyBase.Level1List
                    End If
                End If

                Dim cdl As API.Core.ICodeList = New API.Core.CodeList
                If Me.Product IsNot Nothing AndAlso Me.Product.MemberGroup IsNot Nothing AndAlso Me.Product.MemberGroup.Details IsNot Nothing Then
                    Dim grp As CALNENIX.API.MembershipInfo.IMembershipGroup = Me.Product.MemberGroup
                    Dim details As CALNENIX.API.MembershipInfo.IMembershipGroupDetails = grp.Details
                    ' Loads the group's Details before they are counted and enumerated.
                    grp.Children("Details").Fill(False, True, False)
                    If grp.Details.Count > 0 Then

                        For Each item As CALNENIX.API.MembershipInfo.IMembershipGroupDetail In grp.Details
                            ' For "CAC" products, both the group and the detail must be active,
                            ' and both zip flags on the detail must be false. For example, an
                            ' active detail with ZipLinkedFlag set is left out for "CAC" but
                            ' listed for any other type.
                            If StringsEqual(Me.Product.ProductTypeCodeString, "CAC") Then
                                If grp.ActiveFlag AndAlso item.ActiveFlag AndAlso item.ZipLinkedFlag = False AndAlso item.IncludeZipLinksFlag = False Then
                                    'For CAC only load records where both Zip_LINKED_FLAG and include_zip_links_flag are .F..
                                    cdl.Add(item.Level1, item.Description)
                                End If
                            Else
                                If grp.ActiveFlag AndAlso item.ActiveFlag Then
                                    cdl.Add(item.Level1, item.Description)
                                End If
                            End If

                        Next
                    End If

                    grp = Nothing
                    ' The cache keys are recorded only when a product, member group and details
                    ' were all present. Otherwise an empty list is stored, and it is rebuilt on
                    ' the next read.
                    _MemberGroup = Me.MemberGroupString
                    _ProductTypeCode = Me.Product.ProductTypeCodeString
                End If
                MyBase.Level1List = cdl

                Return MyBase.Level1List
            End Get
            Set(value As ICodeList)
                MyBase.Level1List = value
            End Set
        End Property


        ''' <summary>
        ''' False whenever no product resolves.
        ''' </summary>
        Public Overrides ReadOnly Property MasterProductFlag As Boolean
            Get
                Return Me.Product IsNot Nothing AndAlso Me.Product.MasterProductFlag
            End Get
        End Property

#End Region

#Region "Functions"

        Public Overrides Function CreatePostalLink(CountryCode As String, Optional StateCode As String = Nothing, Optional PostalCodeFrom As String = Nothing, Optional PostalCodeTo As String = Nothing) As IMembershipProductPostalLink
            ' Creates the link under the current ProductId, so the id must be set first for the
            ' link to point at the right product.
            Return Me.PostalLinks.CreatePostalLink(Me.ProductId, CountryCode, StateCode, PostalCodeFrom, PostalCodeTo)
        End Function

#End Region

#Region "To Be Deleted"

        ''' <summary>
        ''' Cached results of GetMembershipBeginEndDate. The default Date value means "not yet
        ''' computed". If the mask leads to no start date, the default stays and each read computes
        ''' again.
        ''' </summary>
        Dim _MemberShipStartDate As Date
        Dim _MemberShipEndDate As Date

        Public Overrides ReadOnly Property MembershipStartDate As Date
            Get
                If _MemberShipStartDate = Nothing Then
                    GetMembershipBeginEndDate()
                End If
                Return _MemberShipStartDate
            End Get
        End Property

        Public Overrides ReadOnly Property MembershipEndDate As Date
            Get
                If _MemberShipEndDate = Nothing Then
                    GetMembershipBeginEndDate()
                End If
                Return _MemberShipEndDate
            End Get
        End Property

#End Region

#Region "Associates"

        Public Overrides Property AssociateClassCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AssociateClassCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.AssociateClassCode = value
                ' Records AssociateClassCodeIssue when a non-empty code is set but
                ' CanChangeAssociateClassCode refuses the change. The value is assigned first
                ' either way. A Nothing value would fail on value.Code.
                AssociateClassCodeIssue.Assert(value.Code.Length > 0 AndAlso Not CanChangeAssociateClassCode(), Me)
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Reapplies the required and read-only flags once loading is finished, because they depend
        ''' on the product type known only after the fill.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetFieldsReadonlyAndRequired()
        End Sub


#Region "Private Functions"

        ''' <summary>
        ''' Clears the named child's filled state so it counts as not loaded, which makes the next
        ''' access read it again. A child that does not exist is ignored.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' The parameter is used only as the value reported in InvalidProductIssue. Validity
        ''' depends solely on whether Product resolves, and the issue is asserted or cleared on
        ''' every call.
        ''' </summary>
        Private Function IsKeyValid(ByVal ProductCode As String) As Boolean
            CALNENIX.API.Base.ProductInfo.InvalidProductIssue.Assert(Product Is Nothing, Me, ProductCode)
            If Product Is Nothing Then
                Return False
            End If
            Return True
        End Function

        Private Function IsCustomerValid() As Boolean
            ' The customer is valid only if it is loaded, active and has record type "S".
            Return (SubGroupCustomer IsNot Nothing AndAlso SubGroupCustomer.IsCustomerActive AndAlso
                    SubGroupCustomer.RecordType = "S")

        End Function

        ''' <summary>
        ''' Uses the object's own masks, falling back to the product's member group masks when they
        ''' are empty. That fallback needs Product and its MemberGroup to be present. The start date
        ''' comes from today's server date and the start mask; the end date comes from that start
        ''' date and the end mask.
        ''' </summary>
        Private Sub GetMembershipBeginEndDate()
            Dim tempDtString As String = String.Empty
            Dim endDt As Date
            Dim begDt As Date
            Dim startYear As Integer
            Dim startMonth As Integer
            Dim cutOffMonth As Integer
            Dim startDay As Integer
            Dim defaultStartMask As String = String.Empty
            Dim defaultEndMask As String = String.Empty

            defaultStartMask = Me.DefaultStartMaskString
            defaultEndMask = Me.DefaultEndMaskString

            If defaultStartMask.Length = 0 Then
                defaultStartMask = Me.Product.MemberGroup.DefaultStartMaskString
            End If

            If defaultEndMask.Length = 0 Then
                defaultEndMask = Me.Product.MemberGroup.DefaultEndMaskString
            End If

            startDay = Day(App.ServerDateTime.Date)
            startMonth = Month(App.ServerDateTime.Date)
            startYear = Year(App.ServerDateTime.Date)

            Select Case defaultStartMask
                ' The first of next month. If the server date is in month 12, this wraps to month
                ' 1 of the following year.
                Case "NEXTMONTH"
                    If startMonth = 12 Then
                        tempDtString = InvariantDateFormat((startYear + 1), 1, "01")
                    Else
                        tempDtString = InvariantDateFormat(startYear, (startMonth + 1), "01")
                    End If
                    begDt = CDate(tempDtString)
                Case "BEGMY"
                    tempDtString = InvariantDateFormat(startYear, startMonth, "01")
                    begDt = CDate(tempDtString)
                Case "TODAY", "NONE"
                    tempDtString = InvariantDateFormat(startYear, startMonth, startDay)
                    begDt = CDate(tempDtString)
                ' The cutoff day is Option1 of application code MBR/DEF_START_MASK/CUTOFFMONTH.
                ' For example, with Option1 = 20 and today being day 25 of month 5, the start is
                ' the first of month 6; on day 20 it stays the first of month 5. Without that
                ' code, the start is the first of the current month.
                Case "CUTOFFMONTH"
                    Dim appC As CALNENIX.API.ApplicationInfo.IApplicationCode
                    appC = CachedApplicationData.ApplicationDataCache.ApplicationCode("MBR", "DEF_START_MASK", "CUTOFFMONTH")
                    If appC IsNot Nothing Then
                        If startDay > CInt(appC.Option1) Then
                            startMonth = startMonth + 1
                        End If
                    End If

                    ' The cutoff step can raise month 12 to 13; that case becomes the first of
                    ' month 1 of the following year.
                    If startMonth = 13 Then
                        tempDtString = InvariantDateFormat((startYear + 1), 1, "01")
                    Else
                        tempDtString = InvariantDateFormat(startYear, startMonth, "01")
                    End If
                    begDt = CDate(tempDtString)
                Case "CUTOFFYEAR"
                    Dim appC As CALNENIX.API.ApplicationInfo.IApplicationCode
                    appC = CachedApplicationData.ApplicationDataCache.ApplicationCode("MBR", "DEF_START_MASK", "CUTOFFYEAR")
                    ' With Option1 = 9, a server month of 9 or earlier starts the membership on
                    ' the first of month 1 this year, and months 10 to 12 start it next year.
                    ' Without the application code, this year is used.
                    If appC IsNot Nothing Then
                        If startMonth <= CInt(appC.Option1) Then
                            tempDtString = InvariantDateFormat(startYear, "01", "01")
                        Else
                            tempDtString = InvariantDateFormat(startYear + 1, "01", "01")
                        End If
                    Else
                        tempDtString = InvariantDateFormat(startYear, "01", "01")
                    End If
                    begDt = CDate(tempDtString)
                Case Else
                    ' A mask beginning "BEG" takes the month from the characters after the first
                    ' three and starts on the first of that month in the server's current year.
                    ' Any other unknown mask leaves begDt at its default Date value.
                    If Left(defaultStartMask, 3) = "BEG" Then
                        begDt = CDate(InvariantDateFormat(startYear, Mid(defaultStartMask, 4), "01"))
                    End If
            End Select

            ' A "1YRPLUS" start that already falls on the first of a month is treated as "1YR".
            ' That goes to Case Else below, so the end is begDt plus 12 months minus one day.
            If defaultEndMask = "1YRPLUS" Then
                If Day(begDt) = 1 Then
                    defaultEndMask = "1YR"
                End If
            End If

            endDt = begDt

            Select Case defaultEndMask
                Case "1YRMINUS"
                    ' The day used is that of the first of the next month, which is 1, so endDt
                    ' becomes the first of begDt's month. For example, a start on day 15 of month
                    ' 3 gives the first of month 3, and after the 12-month step the end is the
                    ' last day of month 2 of the next year.
                    endDt = CDate(InvariantDateFormat(Year(begDt), Month(begDt), Day(DateSerial(Year(begDt), Month(begDt) + 1, 1))))
                Case "1YRPLUS"
                    ' For a start that is not on the first, the end moves to the first of the
                    ' following month. In month 12 that is Dec 31 plus one day, which lands on the
                    ' first of month 1 of the next year. After the 12-month step, a start on day
                    ' 10 of month 4 ends on the last day of month 4 of the next year.
                    If Month(begDt) = 12 Then
                        endDt = CDate(InvariantDateFormat(Year(begDt), "12", "31"))
                        endDt = DateAdd(DateInterval.Day, 1, endDt)
                    Else
                        endDt = CDate(InvariantDateFormat(Year(begDt), Month(begDt) + 1, Day(DateSerial(Year(begDt), Month(begDt) + 1, 1))))
                    End If
                Case Else
                    ' An "END" mask gives the cutoff month from its trailing characters; "END6",
                    ' for example, gives 6. The end is the last day of that month, counted from
                    ' month 1 of the server's current year. It moves one year later when begDt's
                    ' month is past the cutoff, so a start in month 8 with "END6" ends on the last
                    ' day of month 6 next year.
                    If Left(defaultEndMask, 3) = "END" Then
                        cutOffMonth = CDate(InvariantDateFormat(startYear, Mid(defaultEndMask, 4), "01")).Month
                        If Month(begDt) > cutOffMonth Then
                            endDt = DateAdd("m", cutOffMonth, CDate(InvariantDateFormat(startYear + 1, "01", "01")))
                            endDt = DateAdd("d", -1, endDt)
                        Else
                            endDt = DateAdd("m", cutOffMonth, CDate(InvariantDateFormat(startYear, "01", "01")))
                            endDt = DateAdd("d", -1, endDt)
                        End If
                    End If
            End Select

            ' Every mask except "END" ones turns endDt into a one-year term: 12 months are added,
            ' then one day is taken off. "END" dates are already final.
            If Left(defaultEndMask, 3) <> "END" Then
                endDt = DateAdd("m", 12, endDt)
                endDt = DateAdd("d", -1, endDt)
                _MemberShipEndDate = endDt
            Else
                _MemberShipEndDate = endDt
            End If
            _MemberShipStartDate = begDt
        End Sub

        ''' <summary>
        ''' Decides whether to use the parent product (when the object sits under one) or
        ''' MemberProductInfo, then sets all six flags from whether that product's type is "CAC".
        ''' This makes the masks and the associate class code mutually exclusive.
        ''' </summary>
        Private Sub SetFieldsReadonlyAndRequired()
            Dim isAssociate As Boolean

            Dim _product As IProduct
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProduct Then
                _product = Me.ParentObject
            Else
                _product = Me.MemberProductInfo
            End If

            isAssociate = Not _product Is Nothing AndAlso StringsEqual(_product.ProductTypeCodeString, "CAC")

            Me.Required("DefaultStartMask") = Not isAssociate
            Me.Required("DefaultEndMask") = Not isAssociate
            Me.Required("AssociateClassCode") = isAssociate

            Me.ReadOnly("DefaultStartMask") = isAssociate
            Me.ReadOnly("DefaultEndMask") = isAssociate
            Me.ReadOnly("AssociateClassCode") = Not isAssociate

        End Sub

        ''' <summary>
        ''' New objects allow a change for product types "A" or "CAC". Modified objects also require
        ''' that no associate dues-schedule rows exist. Any other state allows it. With no
        ''' MemberProductInfo, the function ends without a Return and gives False.
        ''' </summary>
        Private Function CanChangeAssociateClassCode() As Boolean
            If Me.MemberProductInfo IsNot Nothing Then
                If Me.ObjectState = BusinessObjectState.[New] Then
                    Return StringInArr(Me.MemberProductInfo.ProductTypeCodeString, "A", "CAC")
                ElseIf Me.ObjectState = BusinessObjectState.Modified Then
                    Return StringInArr(Me.MemberProductInfo.ProductTypeCodeString, "A", "CAC") AndAlso Not IsRecordExistingInAssociateTable()
                Else
                    Return True
                End If
            End If
        End Function

        ''' <summary>
        ''' Type "A" returns False without running a query. Otherwise it counts
        ''' MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE rows that match the product's organization, unit,
        ''' parent product and product code. It returns True only if the query succeeds and the
        ''' count is above 0; a failed query gives False.
        ''' </summary>
        Private Function IsRecordExistingInAssociateTable() As Boolean
            If StringsEqual(Me.MemberProductInfo.ProductTypeCodeString, "A") Then
                Return False
            End If

            Dim req As New CALNENIX.SqlObjects.RowCountRequest("MemberAssociates")
            req.Tables.Add("MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE", "MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE")
            req.QueryParameters.Add("MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE", "ORG_ID", "ORG_ID", Me.Product.OrganizationId)
            req.QueryParameters.Add("MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.Product.OrganizationUnitId)
            req.QueryParameters.Add("MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE", "CAC_PARENT_PRODUCT", "CAC_PARENT_PRODUCT", Me.Product.ParentProduct)
            req.QueryParameters.Add("MBR_DUES_SCHEDULE_DETAIL_ASSOCIATE", "CAC_PRODUCT_CODE", "CAC_PRODUCT_CODE", Me.Product.ProductCode)

            Dim result As IQueryResult = App.Execute(req)
            If result.Success Then
                If result.DataSet.Tables(0).Rows.Count > 0 Then
                    If result.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                        Return True
                    End If
                End If
            End If
        End Function

#End Region

    End Class
End Namespace
