' Extends the generated membership rate subscription record with validation and side effects
' inside its property setters. Setting product ids or rate structure and rate code values reloads
' the related product and adds or removes issues in the object's ValidationIssues collection. The
' date setters on non-historical records first run an exists query, built by GetRequestForOpenMbr
' and run by IsOpenMembership, across the rate subscription, order subscription and order detail
' tables to find open orders. They drop the change when the matching issue was answered No.
' Setting the begin date on a historical record end-dates the earlier open-ended record for the
' same sub-product.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Base.Accounting
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.Enumerations


Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipRateSubscription
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipRateSubscription

#Region "Serialization"

        ''' <summary>
        ''' Serialization constructor that passes the stream data straight to the generated base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(
          Container As IBusinessObjectCollection
        )
            MyBase.New(Container)
        End Sub
        Public Sub New(
          Container As IBusinessObjectCollection,
          Row As DataRow
        )
            MyBase.New(Container, Row)
        End Sub
#End Region


#Region "Methods"

        ''' <summary>
        ''' Clears the named child's IsFilled flag. The id setters call it just before reading
        ''' Product or SubscriptionProduct for the new id. A name with no entry in Children is
        ''' ignored.
        ''' </summary>
        Private Sub RefreshChildObject(ChildObjectName As String)
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        ' Only set the end date if it is currently not set
        Public Overrides Function SetEndDateForPreviousRecord() As Boolean
            ' Looks up the product rate code that matches this record's membership rate structure
            ' and rate code. It then walks that rate code's subscriptions to end-date the
            ' open-ended one this record follows.
            Dim SearchArguments As System.Collections.Specialized.ListDictionary
            Dim ProductRateCode As CALNENIX.API.ProductInfo.IProductRateCode = Nothing

            SearchArguments = New System.Collections.Specialized.ListDictionary()

            If Me.Product IsNot Nothing Then
                SearchArguments.Add("RateStructure", Me.RateStructureString)
                SearchArguments.Add("RateCode", Me.RateCodeString)

                ProductRateCode = Me.Product.RateCodes.FindObject(SearchArguments)
            End If

            Dim RateSubscriptionBase As CALNENIX.API.MembershipInfo.IMembershipRateSubscription

            If ProductRateCode IsNot Nothing Then
                For Each RateSubscriptionBase In ProductRateCode.MembershipRateSubscriptions

                    ' A sibling is closed only when all of these hold: it is a different record
                    ' with the same sub-product, its end date is unset (MinValue), it began
                    ' earlier than this record, and IsOpenMembership finds no open order for its
                    ' product and subscription rate pair.
                    If RateSubscriptionBase.MembershipRateSubscriptionID <> Me.MembershipRateSubscriptionID AndAlso RateSubscriptionBase.SubProductId = Me.SubProductId AndAlso Date.Compare(RateSubscriptionBase.EffectiveEndDate, Date.MinValue) = 0 AndAlso Date.Compare(RateSubscriptionBase.EffectiveBeginDate, Me.EffectiveBeginDate) <> 0 AndAlso Date.Compare(Me.EffectiveBeginDate, RateSubscriptionBase.EffectiveEndDate) > 0 AndAlso Date.Compare(Me.EffectiveBeginDate, RateSubscriptionBase.EffectiveBeginDate) > 0 AndAlso Not IsOpenMembership(RateSubscriptionBase.ProductId, RateSubscriptionBase.SubProductId, RateSubscriptionBase.SubRateStructureString, RateSubscriptionBase.SubRateCodeString, Me.RateStructureString, Me.RateCodeString) Then
                        ' The sibling ends the day before this record begins, so a begin on the
                        ' 10th gives the sibling an end on the 9th.
                        RateSubscriptionBase.EffectiveEndDate = DateAdd(DateInterval.Day, -1, Me.EffectiveBeginDate)
                    End If

                Next

            End If

            ' Returns True whether or not any sibling changed, and also when no product or rate
            ' code was found.
            Return True
        End Function

        ''' <summary>
        ''' For "MBR" with a loaded Product, looks up the membership rate pair in Product.RateCodes.
        ''' Every other case, including MBR with no Product, looks up the subscription pair in
        ''' SubscriptionProduct.RateCodes. It returns False when no product is loaded or no pair
        ''' matches.
        ''' </summary>
        Private Function IsRateStuctureRateCodeValid(Subsystem As String) As Boolean

            Dim SearchArguments As System.Collections.Specialized.ListDictionary
            Dim ProductRateCode As CALNENIX.API.ProductInfo.IProductRateCode = Nothing

            SearchArguments = New System.Collections.Specialized.ListDictionary()

            If CALNENIX.Common.Utilities.StringsEqual(Subsystem, "MBR") AndAlso Me.Product IsNot Nothing Then

                SearchArguments.Add("RateStructure", Me.RateStructureString)
                SearchArguments.Add("RateCode", Me.RateCodeString)

                ProductRateCode = Me.Product.RateCodes.FindObject(SearchArguments)
            ElseIf Me.SubscriptionProduct IsNot Nothing Then
                SearchArguments.Add("RateStructure", Me.SubRateStructureString)
                SearchArguments.Add("RateCode", Me.SubRateCodeString)

                ProductRateCode = Me.SubscriptionProduct.RateCodes.FindObject(SearchArguments)

                If ProductRateCode IsNot Nothing Then

                    ' Side effect: a matching subscription pair also copies that rate code's
                    ' default ship-via code onto this record.
                    Me.ShipViaCode = Me.ShipViaCode.List(ProductRateCode.DefaultShipViaCodeString).ToCodeObject()

                End If
            End If

            Return IIf(ProductRateCode IsNot Nothing, True, False)

        End Function

        Private Function IsOpenMembership(
            Optional MbrProductId As Long = Nothing,
            Optional SubProductId As Long = Nothing,
            Optional SubRateStructure As String = "",
            Optional SubRateCode As String = "",
            Optional RateStructure As String = "",
            Optional RateCode As String = ""
            ) As Boolean
            ' An Optional Long defaults to Nothing, which is 0. An explicit id of 0 is therefore
            ' also replaced by this record's id, and empty strings likewise fall back to this
            ' record's values.
            If (MbrProductId = Nothing) Then
                MbrProductId = Me.ProductId
            End If
            If (SubProductId = Nothing) Then
                SubProductId = Me.SubProductId
            End If
            If (SubRateStructure = String.Empty) Then
                SubRateStructure = SubRateStructureString
            End If
            If (SubRateCode = String.Empty) Then
                SubRateCode = SubRateCodeString
            End If
            If (RateStructure = String.Empty) Then
                RateStructure = Me.RateStructureString
            End If
            If (RateCode = String.Empty) Then
                RateCode = Me.RateCodeString
            End If
            ' A Historical record never counts as open. For any other state, a failed query leaves
            ' Result True, so the record is treated as open.
            Dim Result As Boolean = Not Me.ObjectState.Equals(BusinessObjectState.Historical)
            If Result Then
                ' Rate structure and rate code are passed as empty strings, so the query always
                ' uses this record's own membership rate structure and rate code.
                Dim openmbrSubQuery As ExistsRequest = Me.GetRequestForOpenMbr(MbrProductId, SubProductId, SubRateStructure, SubRateCode, String.Empty, String.Empty)
                Dim openMbrSubResult As IQueryResult = App.Execute(openmbrSubQuery)
                If (openMbrSubResult.Success) Then
                    ' Any row in the first result table means an open order line exists.
                    Result = openMbrSubResult.DataSet.Tables(0).Rows.Count > 0
                End If
            End If
            Return Result
        End Function
        Private Function GetRequestForOpenMbr(
            Optional MbrProductId As Long = Nothing,
            Optional SubProductId As Long = Nothing,
            Optional SubRateStructure As String = "",
            Optional SubRateCode As String = "",
            Optional RateStructure As String = "",
            Optional RateCode As String = ""
            ) As ExistsRequest
            ' The same defaulting as IsOpenMembership: 0 ids and empty strings fall back to this
            ' record's values.
            If (MbrProductId = Nothing) Then
                MbrProductId = Me.ProductId
            End If
            If (SubProductId = Nothing) Then
                SubProductId = Me.SubProductId
            End If
            If (SubRateStructure = String.Empty) Then
                SubRateStructure = SubRateStructureString
            End If
            If (SubRateCode = String.Empty) Then
                SubRateCode = SubRateCodeString
            End If
            If (RateStructure = String.Empty) Then
                RateStructure = Me.RateStructureString
            End If
            If (RateCode = String.Empty) Then
                RateCode = Me.RateCodeString
            End If
            Dim MbrRateSubscriptionTable As String = "MBR_RATE_SUBSCRIPTION"
            Dim OrderMbrSubscriptionTable As String = "ORDER_MBR_SUBSCRIPTION"
            Dim orderDetailTable As String = "ORDER_DETAIL"
            Dim orderNoColumn As String = "ORDER_NO"
            Dim orderLineNoColumn As String = "ORDER_LINE_NO"
            Dim masterCustomerColumn As String = "MASTER_CUSTOMER_ID"
            Dim subCustometIdColumn As String = "SUB_CUSTOMER_ID"
            Dim productIdColumn As String = "PRODUCT_ID"
            Dim rateStructureColumn As String = "RATE_STRUCTURE"
            Dim rateCodeColumn As String = "RATE_CODE"
            Dim subProductColumn As String = "SUB_PRODUCT_ID"
            Dim subRateStructureColumn As String = "SUB_RATE_STRUCTURE"
            Dim subRateCodeColumn As String = "SUB_RATE_CODE"
            Dim existsQuery As New ExistsRequest(MbrRateSubscriptionTable)
            With existsQuery
                .Tables.Add(MbrRateSubscriptionTable)
                .Tables.Add(OrderMbrSubscriptionTable)
                .Tables.Add(orderDetailTable)
                ' Links the rate subscription to order subscription rows on sub product, sub rate
                ' structure and sub rate code. Order subscription then links to order detail on
                ' order and line number and on the detail's ship-to customer ids. The rate
                ' subscription also links to order detail on product, rate structure and rate
                ' code.
                Dim OrderMbrSubRateSubJoin As New TableJoin(subProductColumn, MbrRateSubscriptionTable, OrderMbrSubscriptionTable)
                OrderMbrSubRateSubJoin.ColumnJoins.Add(subProductColumn, subProductColumn)
                OrderMbrSubRateSubJoin.ColumnJoins.Add(subRateStructureColumn, subRateStructureColumn)
                OrderMbrSubRateSubJoin.ColumnJoins.Add(subRateCodeColumn, subRateCodeColumn)
                Dim OrderMbrSubJoin As New TableJoin(orderNoColumn, OrderMbrSubscriptionTable, orderDetailTable)
                OrderMbrSubJoin.ColumnJoins.Add(orderNoColumn, orderNoColumn)
                OrderMbrSubJoin.ColumnJoins.Add(orderLineNoColumn, orderLineNoColumn)
                OrderMbrSubJoin.ColumnJoins.Add(masterCustomerColumn, "SHIP_MASTER_CUSTOMER_ID")
                OrderMbrSubJoin.ColumnJoins.Add(subCustometIdColumn, "SHIP_SUB_CUSTOMER_ID")
                Dim OrderProduct As New TableJoin(productIdColumn, MbrRateSubscriptionTable, orderDetailTable)
                OrderProduct.ColumnJoins.Add(productIdColumn, productIdColumn)
                OrderProduct.ColumnJoins.Add(rateStructureColumn, rateStructureColumn)
                OrderProduct.ColumnJoins.Add(rateCodeColumn, rateCodeColumn)

                .TableJoins.Add(OrderMbrSubRateSubJoin)
                .TableJoins.Add(OrderMbrSubJoin)
                .TableJoins.Add(OrderProduct)

                ' Membership filters apply to the rate subscription table, and subscription
                ' filters apply to the order subscription table.
                .QueryParameters.Add(MbrRateSubscriptionTable, productIdColumn, productIdColumn, MbrProductId)
                .QueryParameters.Add(MbrRateSubscriptionTable, rateStructureColumn, rateStructureColumn, RateStructure)
                .QueryParameters.Add(MbrRateSubscriptionTable, rateCodeColumn, rateCodeColumn, RateCode)
                .QueryParameters.Add(OrderMbrSubscriptionTable, subProductColumn, subProductColumn, SubProductId)
                .QueryParameters.Add(OrderMbrSubscriptionTable, subRateStructureColumn, subRateStructureColumn, SubRateStructure)
                .QueryParameters.Add(OrderMbrSubscriptionTable, subRateCodeColumn, subRateCodeColumn, SubRateCode)
                ' An order detail line counts only when its fulfill status is A or G and its line
                ' status is anything but C.
                .QueryParameters.Add(orderDetailTable, "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE1", "A")
                .QueryParameters.Add(orderDetailTable, "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE2", "G")
                .QueryParameters.Add(orderDetailTable, "LINE_STATUS_CODE", "LINE_STATUS_CODE", "C", ParameterDirection.Input, QueryOperatorType.NotEqualTo)

                Dim item As ParameterItem = Nothing

                ' The two fulfill-status parameters share one column, so they are fetched by their
                ' distinct names. The first opens a parenthesis and the second joins with Or and
                ' closes it, so the pair acts as one grouped condition, (A Or G), among the
                ' others.
                item = .QueryParameters.Item("FULFILL_STATUS_CODE1")
                item.ParentheseOpen = True
                item = .QueryParameters.Item("FULFILL_STATUS_CODE2")
                item.ConjunctionType = ConjunctionType.Or
                item.ParentheseClose = True

            End With

            Return existsQuery
        End Function
        ''' <summary>
        ''' Asserts InvalidStartDateIssue when a last cycle date exists (it is not MinValue) and the
        ''' begin date falls before it. The cycle date is passed on for the issue.
        ''' </summary>
        Private Sub CheckStartDate()
            Dim LastCycle As Date = Me.GetLastCycle
            InvalidStartDateIssue.Assert(If(Date.Compare(LastCycle, Date.MinValue) <> 0 AndAlso Date.Compare(Me.EffectiveBeginDate, LastCycle) < 0, True, False), Me, LastCycle)
        End Sub

        ''' <summary>
        ''' Only a Historical record queries. In every other case, and when the query fails, returns
        ''' no rows or a null maximum, the default Date (MinValue) is returned, which CheckStartDate
        ''' reads as no cycle.
        ''' </summary>
        Private Function GetLastCycle() As Date
            Dim LastCycle As Date
            If Me.ObjectState.Equals(BusinessObjectState.Historical) Then
                Dim q As SelectRequest = Me.GetLastCycleRequest
                Dim qresult As IQueryResult = App.Execute(q)
                If qresult.Success Then
                    If qresult.DataSet.Tables(0).Rows.Count > 0 AndAlso qresult.DataSet.Tables.Count > 0 Then
                        If Not qresult.DataSet.Tables(0).Rows(0).Item(0) Is System.DBNull.Value Then
                            LastCycle = CDate(qresult.DataSet.Tables(0).Rows(0).Item(0))
                        End If
                    End If
                End If
            End If
            Return LastCycle
        End Function

        Private Function GetLastCycleRequest() As SelectRequest
            ' Selects the maximum CYCLE_END_DATE from order detail lines for this record's
            ' product, rate structure and rate code. It uses the same status rules as the
            ' open-membership query: fulfill status A or G, line status not C.
            Dim q As New SelectRequest("LastCycleDate")
            Dim OrderDetailTable As ISelectTable = New SelectTable("ORDER_DETAIL", "ORDER_DETAIL")
            OrderDetailTable.AggregateExpressions.Add(New AggregrateMaxExpression("ORDER_DETAIL", "CYCLE_END_DATE"))

            With q
                .Tables.Add(OrderDetailTable)
                .QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId)
                .QueryParameters.Add("ORDER_DETAIL", "RATE_STRUCTURE", "RATE_STRUCTURE", Me.RateStructureString)
                .QueryParameters.Add("ORDER_DETAIL", "RATE_CODE", "RATE_CODE", Me.RateCodeString)
                .QueryParameters.Add("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE1", "A")
                .QueryParameters.Add("ORDER_DETAIL", "FULFILL_STATUS_CODE", "FULFILL_STATUS_CODE2", "G")
                .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "C", ParameterDirection.Input, QueryOperatorType.NotEqualTo)


                'ParenthesesOpen, ParenthesesClose, Conjunction
                Dim item As ParameterItem = Nothing
                ' Groups the two fulfill-status conditions as (A Or G), just as in
                ' GetRequestForOpenMbr.
                item = .QueryParameters("FULFILL_STATUS_CODE1")
                item.ParentheseOpen = True

                item = .QueryParameters("FULFILL_STATUS_CODE2")
                item.ConjunctionType = ConjunctionType.Or
                item.ParentheseClose = True
            End With
            Return q
        End Function

#End Region

#Region "Properties"

        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                ' The assignment is applied only to Historical records. In any other state the new
                ' id is dropped and the getter keeps returning the old one.
                If Me.ObjectState.Equals(BusinessObjectState.Historical) Then
                    MyBase.ProductId = value

                    RefreshChildObject("Product")

                    ' A product loaded from outside the MBR subsystem always asserts the issue.
                    ' Otherwise the issue is asserted only when no product was found for the id.
                    If Me.Product IsNot Nothing AndAlso Not CALNENIX.Common.Utilities.StringsEqual(Me.Product.SubsystemString, "MBR") Then
                        InvalidProductIssue.Assert(True, Me, value)
                    Else
                        InvalidProductIssue.Assert(If(Me.Product Is Nothing, True, False), Me, Me.ProductId)
                    End If

                End If

            End Set
        End Property

        Public Overrides Property RateCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.RateCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.RateCode = Value
                'Validate membership rate code
                If Me.RateStructureString.Length > 0 AndAlso Me.ProductId > 0 Then
                    If Not Me.IsRateStuctureRateCodeValid("MBR") Then
                        Me.ValidationIssues.Add(New RateStructureRateCodeNotDefinedIssue(Me, Me.RateStructureString, Me.RateCodeString, "Membership"))
                    Else
                        Dim IssueKey As String = RateStructureRateCodeNotDefinedIssue.GetKey(Me, "MBR")
                        If Me.ValidationIssues.Contains(IssueKey) Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property RateStructure As CALNENIX.API.Core.ICode
            Get
                Return MyBase.RateStructure
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.RateStructure = Value

                'Validate membership rate code
                If RateCodeString.Length > 0 AndAlso Me.ProductId > 0 Then
                    If Not Me.IsRateStuctureRateCodeValid("MBR") Then
                        Me.ValidationIssues.Add(New RateStructureRateCodeNotDefinedIssue(Me, Me.RateStructureString, Me.RateCodeString, "Membership"))
                    Else
                        Dim IssueKey As String = RateStructureRateCodeNotDefinedIssue.GetKey(Me, "MBR")
                        If Me.ValidationIssues.Contains(IssueKey) Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                    End If
                End If

            End Set
        End Property

        Public Overrides Property SubProductId() As Long
            Get
                Return MyBase.SubProductId
            End Get
            Set(ByVal value As Long)
                MyBase.SubProductId = value

                ' The reload makes the subsystem check below see the product for the new id.
                RefreshChildObject("SubscriptionProduct")

                'Validate product type
                If Me.SubscriptionProduct Is Nothing OrElse Not CALNENIX.Common.Utilities.StringsEqual(SubscriptionProduct.SubsystemString, "SUB") Then
                    ' Covers both an id with no product and a product from another subsystem. The
                    ' reset goes through MyBase, so this setter's validation does not run again.
                    Me.ValidationIssues.Add(New InvalidMemberSubscriptionProduct(Me))
                    ' reset subproductid to zero to force ui to reset alpha
                    MyBase.SubProductId = 0

                Else
                    'remove invalid member subscription product issue
                    If Me.ValidationIssues.Contains(InvalidMemberSubscriptionProduct.GetKey(Me)) Then
                        Me.ValidationIssues.Remove(InvalidMemberSubscriptionProduct.GetKey(Me))
                    End If

                End If

            End Set
        End Property

        Public Overloads Overrides ReadOnly Property ActiveFlag() As Boolean
            Get
                ' Inactive when the begin date is after the server date, or when an end date is
                ' set and is before it. An unset end date is Nothing, which is MinValue. With the
                ' server on the 10th, an end on the 9th gives False and an end on the 10th gives
                ' True.
                If (MyBase.EffectiveBeginDate > App.ServerDateTime.Date OrElse (MyBase.EffectiveEndDate <> Nothing AndAlso MyBase.EffectiveEndDate < App.ServerDateTime.Date)) Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        Public Overrides Property EffectiveBeginDate As Date
            Get
                Return MyBase.EffectiveBeginDate
            End Get
            Set(ByVal value As Date)
                ' The open-order guard applies only to non-historical records. An issue answered
                ' No drops the change: listeners are notified with the old value still in place
                ' and the issue is cleared. Any other state clears the issue and stores the value.
                If Me.ObjectState <> BusinessObjectState.Historical Then


                    If IsOpenMembership() Then

                        OpenMembershipSubscriptionIssueForBeginDate.Assert(True, Me)
                        Dim strKey As String = OpenMembershipSubscriptionIssueForBeginDate.GetKey(Me)

                        If (Me.ValidationIssues.Count > 0) Then
                            If (Me.ValidationIssues.Item(strKey).Responded) Then
                                If Me.ValidationIssues.Item(strKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.No Then
                                    Me.NotifyPropertyChanged("EffectiveBeginDate")
                                    Me.ValidationIssues.Remove(strKey)
                                    Return
                                End If
                            End If
                        End If
                        Me.ValidationIssues.Remove(strKey)
                    End If


                End If
                MyBase.EffectiveBeginDate = value

                ' Runs after the base value is stored, because SetEndDateForPreviousRecord reads
                ' the new begin date to date the earlier record.
                If Me.ObjectState = BusinessObjectState.Historical Then
                    SetEndDateForPreviousRecord()
                End If
            End Set
        End Property

        Public Overrides Property EffectiveEndDate As Date
            Get
                Return MyBase.EffectiveEndDate
            End Get
            Set(ByVal value As Date)
                ' Uses the same open-order guard as EffectiveBeginDate, with the end-date issue.
                ' No earlier record is updated afterward.
                If Me.ObjectState <> BusinessObjectState.Historical Then
                    If IsOpenMembership() Then
                        OpenMembershipSubscriptionIssueForEndDate.Assert(True, Me)
                        Dim strKey As String = OpenMembershipSubscriptionIssueForEndDate.GetKey(Me)

                        If (Me.ValidationIssues.Count > 0) Then
                            If (Me.ValidationIssues.Item(strKey).Responded) Then
                                If Me.ValidationIssues.Item(strKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.No Then
                                    Me.NotifyPropertyChanged("EffectiveEndDate")
                                    Me.ValidationIssues.Remove(strKey)
                                    Return
                                End If
                            End If
                        End If
                        Me.ValidationIssues.Remove(strKey)
                    End If

                End If
                MyBase.EffectiveEndDate = value
            End Set
        End Property

        Public Overrides Property SubRateCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.SubRateCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' Revalidates the subscription rate pair against SubscriptionProduct once a sub
                ' rate structure is set. A valid pair also resets ShipViaCode through
                ' IsRateStuctureRateCodeValid.
                MyBase.SubRateCode = Value

                If Me.SubRateStructureString.Length > 0 Then
                    If Not Me.IsRateStuctureRateCodeValid("SUB") Then
                        Me.ValidationIssues.Add(New RateStructureRateCodeNotDefinedIssue(Me, Me.SubRateStructureString, Me.SubRateCodeString, "Subscription"))
                    Else
                        Dim IssueKey As String = RateStructureRateCodeNotDefinedIssue.GetKey(Me, "SUB")
                        If Me.ValidationIssues.Contains(IssueKey) Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property SubRateStructure As CALNENIX.API.Core.ICode
            Get
                Return MyBase.SubRateStructure
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.SubRateStructure = Value


                ' Mirrors the SubRateCode setter, gated on a sub rate code being present.
                If Me.SubRateCodeString.Length > 0 Then
                    If Not Me.IsRateStuctureRateCodeValid("SUB") Then
                        Me.ValidationIssues.Add(New RateStructureRateCodeNotDefinedIssue(Me, Me.SubRateStructureString, Me.SubRateCodeString, "Subscription"))
                    Else
                        Dim IssueKey As String = RateStructureRateCodeNotDefinedIssue.GetKey(Me, "SUB")
                        If Me.ValidationIssues.Contains(IssueKey) Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                    End If
                End If


            End Set
        End Property


        Private _SubscriptionParentProduct As String
        Public Overrides ReadOnly Property SubscriptionParentProduct() As String
            Get
                ' Recomputed from SubscriptionProduct on every read. The field only caches the
                ' last result and is an empty string when no subscription product is loaded.
                If SubscriptionProduct IsNot Nothing Then
                    _SubscriptionParentProduct = SubscriptionProduct.ParentProduct
                Else
                    _SubscriptionParentProduct = ""
                End If

                Return _SubscriptionParentProduct
            End Get
        End Property

        Private _SubscriptionProductCode As String
        Public Overrides ReadOnly Property SubscriptionProductCode() As String
            Get
                ' Recomputed from SubscriptionProduct on every read, and empty when none is
                ' loaded.
                If SubscriptionProduct IsNot Nothing Then
                    _SubscriptionProductCode = SubscriptionProduct.ProductCode
                Else
                    _SubscriptionProductCode = ""
                End If

                Return _SubscriptionProductCode
            End Get
        End Property


        Private _SubscriptionProductDescription As String
        Public Overrides Property SubscriptionProductDescription() As String
            Get

                If SubscriptionProduct IsNot Nothing Then
                    _SubscriptionProductDescription = SubscriptionProduct.ShortName
                Else
                    _SubscriptionProductDescription = ""
                End If

                Return _SubscriptionProductDescription

            End Get
            Set(value As String)
                ' The setter ignores its value. It only refreshes the field from the subscription
                ' product's short name.
                If SubscriptionProduct IsNot Nothing Then
                    _SubscriptionProductDescription = SubscriptionProduct.ShortName
                End If
            End Set
        End Property


        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' The base permission is only narrowed: when the base allows deletion, an open
                ' order forbids it and OpenMembershipSubscriptionIssue is asserted accordingly.
                ' Each read runs the exists query for non-historical records.
                Dim allowDelete As Boolean = MyBase.CanDelete

                If allowDelete Then
                    allowDelete = Not Me.IsOpenMembership
                    OpenMembershipSubscriptionIssue.Assert(Not allowDelete, Me)

                End If

                Return allowDelete
            End Get
        End Property

        Public Overrides ReadOnly Property PrintEditionFlag() As Boolean
            Get
                Dim PrintFlag As Boolean = False

                ' Read from the subscription product's own nested SubscriptionProduct, and False
                ' when either level is missing.
                If Me.SubscriptionProduct IsNot Nothing AndAlso Me.SubscriptionProduct.SubscriptionProduct IsNot Nothing Then
                    PrintFlag = Me.SubscriptionProduct.SubscriptionProduct.PrintEditionFlag
                End If

                Return PrintFlag
            End Get

        End Property

        Public Overrides ReadOnly Property DigitalEditionFlag() As Boolean
            Get
                Dim DigitalFlag As Boolean = False

                ' Same two-level lookup as PrintEditionFlag, and False when either level is
                ' missing.
                If Me.SubscriptionProduct IsNot Nothing AndAlso Me.SubscriptionProduct.SubscriptionProduct IsNot Nothing Then
                    DigitalFlag = Me.SubscriptionProduct.SubscriptionProduct.DigitalEditionFlag
                End If

                Return DigitalFlag
            End Get
        End Property

        Public Overrides ReadOnly Property AlternateSubscriptionProductDescription As String
            Get

                Dim AltSubsProdDesc As String = String.Empty

                If Me.SubscriptionProduct IsNot Nothing Then


                    Dim ProductRelation As CALNENIX.API.ProductInfo.IProductRelation

                    ' Takes the description of the first active SUB_PRINT_DIGITAL relation in
                    ' Relations order. It stays empty when no such relation exists or no
                    ' subscription product is loaded.
                    For Each ProductRelation In SubscriptionProduct.Relations

                        If CALNENIX.Common.Utilities.StringsEqual(ProductRelation.RelationTypeCodeString, "SUB_PRINT_DIGITAL") Then

                            If ProductRelation.IsActive Then
                                AltSubsProdDesc = ProductRelation.Description
                                Exit For
                            End If

                        End If

                    Next
                End If

                Return AltSubsProdDesc

            End Get

        End Property


        Public Overrides Property MemberPriceAllocatedToSubscriptionBenifit As Decimal
            Get
                ' Reads the raw stored value through Getter and converts it with CDec. Writes go
                ' through the base property.
                Return CDec(Me.Getter("MemberPriceAllocatedToSubscriptionBenifit"))
            End Get
            Set(value As Decimal)
                MyBase.MemberPriceAllocatedToSubscriptionBenifit = value
            End Set
        End Property
#End Region

#Region "Validations"
        Public Overrides Sub Validate()
            ' After base validation, asserts MemberRateSubscriptionIssue for a loaded, Historical,
            ' MBR-subsystem product of type CAC. Then asserts InvalidEndDateIssue when an end date
            ' is set and the begin date is on or after it, so a begin and end on the same day
            ' fails.
            MyBase.Validate()
            ' Verify product type is MBR
            MemberRateSubscriptionIssue.Assert(If(Me.Product IsNot Nothing AndAlso Me.ObjectState = BusinessObjectState.Historical AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.Product.SubsystemString, "MBR") AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "CAC"), True, False), Me)

            ' Verify end date greater than begin date
            InvalidEndDateIssue.Assert(If(Date.Compare(Me.EffectiveEndDate, Date.MinValue) <> 0 AndAlso Date.Compare(Me.EffectiveBeginDate, Me.EffectiveEndDate) >= 0, True, False), Me)
        End Sub


#End Region

    End Class


End Namespace
