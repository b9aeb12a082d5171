' Business objects for subscription issues and related records, each built on a generated base
' class. SubscriptionIssue derives advertising page totals and percentages from its parent
' advertising media, keeps AvailableQuantity in step when ordered or damaged quantities change,
' and finds an issue's end date from the next issue. When IssueDate or Volume changes, it checks
' the edit against the last fulfilled issue and against existing ORDER_DETAIL rows. Those checks
' share a per-container cache of the first and last issue dates for each product and volume.
' SubscriptionIssueFulfillment works out once whether its order line is cancelled, and the two
' postal zone classes add nothing beyond constructors.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Utility
Imports CALNENIX.API.Core.Exceptions
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Base.FundRaisingInfo
Imports System.Runtime.Serialization
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo.ProductImage
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.DataAccess.SelectRequest
Namespace SubscriptionInfo
    <Serializable()> Public Class SubscriptionIssue
        Inherits Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionIssue

        ''' <summary>
        ''' Holds the last value computed by IssueEndDate, so a read made while IssueDate is
        ''' Date.MinValue returns whatever an earlier read left here.
        ''' </summary>
        Private _IssueEndDate As DateTime
        ''' <summary>
        ''' Scratch totals that the getters reset to zero on every read, so nothing is carried over
        ''' between reads.
        ''' </summary>
        Private _CalculatedClassifiedAdPages As Decimal
        Private _CalculatedDisplayAdPages As Decimal

        ''' <summary>
        ''' Filled only by FetchIssueDatesForCurrentVolume, from the container cache or from a
        ''' query; DateTime.MinValue stands for a NULL date.
        ''' </summary>
        Private _LastIssueDateForCurrentVolume As DateTime
        Private _FirstIssueDateForCurrentVolume As DateTime


        ''' <summary>
        ''' Every constructor just forwards to the generated base; the serialization overload lets
        ''' this &lt;Serializable()&gt; type be rebuilt from a SerializationInfo.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Sums ClassifiedAdPages over the parent's view rows that match this issue on ProductId,
        ''' IssueSeq and SupplementSeq. Without an IAdvertisingMedia parent the result is 0.
        ''' Math.Round on a Decimal rounds half to even, so rows of 1.125 and 0.5 give 1.625, which
        ''' is returned as 1.62.
        ''' </summary>
        Public Overrides ReadOnly Property CalculatedClassifiedAdPages() As Decimal
            Get
                _CalculatedClassifiedAdPages = 0
                If Not IsNothing(Me.ParentObject) AndAlso TypeOf Me.ParentObject Is IAdvertisingMedia Then
                    Dim oCurrentAdv As IAdvertisingMedia = Me.ParentObject
                    ' A row must match on all three keys, so a supplement's pages never count
                    ' toward its main issue.
                    For Each oItem As ISubscriptionIssueAdvertisingAdPagesView In oCurrentAdv.SubIssueAdvAdPagesViewList
                        If oItem.ProductId = Me.ProductId AndAlso oItem.IssueSeq = Me.IssueSeq AndAlso oItem.SupplementSeq = Me.SupplementSeq Then
                            _CalculatedClassifiedAdPages += oItem.ClassifiedAdPages
                        End If
                    Next
                End If
                Return Math.Round(_CalculatedClassifiedAdPages, 2)
            End Get
        End Property
        ''' <summary>
        ''' Same matching and rounding as CalculatedClassifiedAdPages, applied to the DisplayAdPages
        ''' column.
        ''' </summary>
        Public Overrides ReadOnly Property CalculatedDisplayAdPages() As Decimal
            Get
                _CalculatedDisplayAdPages = 0
                If Not IsNothing(Me.ParentObject) AndAlso TypeOf Me.ParentObject Is IAdvertisingMedia Then
                    Dim oCurrentAdv As IAdvertisingMedia = Me.ParentObject
                    For Each oItem As ISubscriptionIssueAdvertisingAdPagesView In oCurrentAdv.SubIssueAdvAdPagesViewList
                        If oItem.ProductId = Me.ProductId AndAlso oItem.IssueSeq = Me.IssueSeq AndAlso oItem.SupplementSeq = Me.SupplementSeq Then
                            _CalculatedDisplayAdPages += oItem.DisplayAdPages
                        End If
                    Next
                End If
                Return Math.Round(_CalculatedDisplayAdPages, 2)
            End Get
        End Property
        ''' <summary>
        ''' Each part is already rounded to two places, so the sum also has at most two decimals.
        ''' </summary>
        Public Overrides ReadOnly Property CalculatedAdvertisingPages() As Decimal
            Get
                Return Me.CalculatedClassifiedAdPages + Me.CalculatedDisplayAdPages
            End Get
        End Property
        ''' <summary>
        ''' For example, 12 calculated ad pages in a 48-page issue give 25.00. When Pages is zero or
        ''' less, the getter falls through and returns the Decimal default of 0.
        ''' </summary>
        Public Overrides ReadOnly Property CalculatedAdvertisingPercent() As Decimal
            Get
                If Me.Pages > 0 Then
                    Return Math.Round((Me.CalculatedAdvertisingPages * 100) / Me.Pages, 2)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Uses the stored AdvertisingPages rather than the calculated figures, with the same
        ''' zero-pages fallback of 0.
        ''' </summary>
        Public Overrides ReadOnly Property AdvertisingPercent() As Decimal
            Get
                If Me.Pages > 0 Then
                    Return Math.Round((Me.AdvertisingPages * 100) / Me.Pages, 2)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Setting the classified count recomputes AdvertisingPages as classified plus display,
        ''' then raises a change notice for AdvertisingPercent, which is derived from it.
        ''' </summary>
        Public Overrides Property AdvertisingClassifiedAdPages() As Integer
            Get
                Return MyBase.AdvertisingClassifiedAdPages
            End Get
            Set(value As Integer)
                MyBase.AdvertisingClassifiedAdPages = value

                Me.AdvertisingPages = (Me.AdvertisingClassifiedAdPages + Me.AdvertisingDisplayAdPages)
                Me.NotifyPropertyChanged("AdvertisingPercent")
            End Set
        End Property
        ''' <summary>
        ''' Both percentages divide by Pages, so a change here raises notices for both.
        ''' </summary>
        Public Overrides Property Pages() As Integer
            Get
                Return MyBase.Pages
            End Get
            Set(value As Integer)
                MyBase.Pages = value

                Me.NotifyPropertyChanged("AdvertisingPercent")
                Me.NotifyPropertyChanged("CalculatedAdvertisingPercent")
            End Set
        End Property
        ''' <summary>
        ''' The Product child's filled flag is cleared before Me.Product is read, so the
        ''' InvalidProductIssue check sees the product for the new id rather than the one held
        ''' before. The new id goes into the issue message as text.
        ''' </summary>
        Public Overrides Property ProductId() As Long
            Get
                Return Me.Getter("ProductId")
            End Get
            Set(ByVal Value As Long)
                MyBase.ProductId = Value
                Me.RefreshChildObject("Product")
                ProductInfo.InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(Value))
            End Set
        End Property
        ''' <summary>
        ''' SupplementSeq is editable only while IssueSeq is positive. BuildRow and OnFillComplete
        ''' apply the same rule.
        ''' </summary>
        Public Overrides Property IssueSeq() As Long
            Get
                Return MyBase.IssueSeq
            End Get
            Set(value As Long)
                MyBase.IssueSeq = value
                Me.ReadOnly("SupplementSeq") = (IssueSeq <= 0)
            End Set
        End Property

        Public Overrides Property MailDate() As Date
            Get
                Return Me.Getter("MailDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("MailDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Writes are ignored while IssueSeq is zero or less, matching the read-only flag set by
        ''' the IssueSeq setter.
        ''' </summary>
        Public Overrides Property SupplementSeq() As Long
            Get
                Return Me.Getter("SupplementSeq")
            End Get
            Set(ByVal Value As Long)
                If IssueSeq > 0 Then
                    Me.Setter("SupplementSeq", Value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The balance is worked out from the new value before it is stored. For example, with 60
        ''' fulfilled, 5 damaged, 10 back issues and 5 single copies, ordering 100 leaves 20
        ''' available. Ordering 70 gives -10, which raises InvalidSubscriptionsIssueQuantity; the
        ''' new ordered figure is still stored, but AvailableQuantity keeps its old value.
        ''' </summary>
        Public Overrides Property OrderedQuantity() As Long
            Get
                Return MyBase.OrderedQuantity()
            End Get
            Set(value As Long)


                Dim iAdjustQty As Long = value - Me.FulfilledQuantity - Me.DamagedQuantity - (Me.BackIssuesQuantity) - Me.SingleCopyQuantity

                MyBase.OrderedQuantity() = value

                InvalidSubscriptionsIssueQuantity.Assert(iAdjustQty < 0, Me)
                If iAdjustQty >= 0 Then
                    Me.AvailableQuantity = Me.OrderedQuantity - Me.FulfilledQuantity - Me.DamagedQuantity - (Me.BackIssuesQuantity) - Me.SingleCopyQuantity
                End If

            End Set
        End Property
        ''' <summary>
        ''' Same balance rule as OrderedQuantity, with the new damaged count put in the subtraction.
        ''' </summary>
        Public Overrides Property DamagedQuantity() As Long
            Get
                Return MyBase.DamagedQuantity
            End Get
            Set(value As Long)

                Dim iAdjustQty As Long = Me.OrderedQuantity - Me.FulfilledQuantity - value - (Me.BackIssuesQuantity) - Me.SingleCopyQuantity
                MyBase.DamagedQuantity = value

                InvalidSubscriptionsIssueQuantity.Assert(iAdjustQty < 0, Me)
                If iAdjustQty >= 0 Then
                    Me.AvailableQuantity = Me.OrderedQuantity - Me.FulfilledQuantity - Me.DamagedQuantity - (Me.BackIssuesQuantity) - Me.SingleCopyQuantity
                End If

            End Set
        End Property

        ''' <summary>
        ''' The end date is the day before the next issue's IssueDate; with no next issue, it is the
        ''' issue's own IssueDate. Volume-based products look for the entry with Volume + 1 in the
        ''' product's IssueStartAndEndDateList; other products look for IssueSeq + 1 in this
        ''' container. For example, if the next issue is dated the 15th, the end date is the 14th.
        ''' </summary>
        Public Overrides ReadOnly Property IssueEndDate() As Date
            Get
                If Me.IssueDate <> Date.MinValue Then
                    _IssueEndDate = Me.IssueDate
                    ' The IssueSeq used for the non-volume lookup comes from the first container
                    ' entry with this IssueDate, not necessarily from this object.
                    Dim oSubIssue As ISubscriptionIssue = Me.Container.FindObject("IssueDate", Me.IssueDate)
                    If Not oSubIssue Is Nothing Then
                        If (Me.Product.SubscriptionProduct.IsVolumeBased = True) Then
                            oSubIssue = Me.Product.SubscriptionProduct.IssueStartAndEndDateList.FindObject("Volume", Me.Volume + 1)
                        Else
                            Dim iSeq As Long = oSubIssue.IssueSeq + 1
                            oSubIssue = Me.Container.FindObject("IssueSeq", iSeq)
                        End If
                        If Not oSubIssue Is Nothing Then
                            _IssueEndDate = oSubIssue.IssueDate.AddDays(-1)
                        End If
                    End If
                End If
                Return _IssueEndDate
            End Get
        End Property

        ''' <summary>
        ''' A fulfilment date whose date part equals Date.MinValue counts as not fulfilled.
        ''' </summary>
        Public Overrides ReadOnly Property IsFulfilled() As Boolean
            Get
                Return Not Me.FulfillDate.Date = Date.MinValue
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' The new article takes its key values (ProductId, IssueSeq, SupplementSeq) from this
        ''' issue.
        ''' </summary>
        Public Overrides Function CreateArticle(ByVal Title As String, ByVal Description As String, ByVal ArticleClassCode As String, Optional ByVal PageNumber As Integer = 0) As ISubscriptionArticle
            Return Me.Articles.CreateArticle(Me.ProductId, Me.IssueSeq, Me.SupplementSeq, Title, Description, ArticleClassCode, PageNumber)
        End Function

        ''' <summary>
        ''' The base value is stored first, so the checks in OnIssueDateOrVolumeChange see the new
        ''' Volume.
        ''' </summary>
        Public Overrides Property Volume() As Integer
            Get
                Return MyBase.Volume
            End Get
            Set(Value As Integer)
                MyBase.Volume = Value
                OnIssueDateOrVolumeChange()
            End Set
        End Property

        ''' <summary>
        ''' The base value is stored first, so the checks in OnIssueDateOrVolumeChange see the new
        ''' IssueDate.
        ''' </summary>
        Public Overrides Property IssueDate() As Date
            Get
                Return MyBase.IssueDate
            End Get
            Set(Value As Date)
                MyBase.IssueDate = Value
                OnIssueDateOrVolumeChange()
            End Set
        End Property
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' The cache lives on the container, so every issue in it with the same product and volume
        ''' shares one lookup. For example, ProductId 12 and Volume 3 give the key
        ''' "PRODUCT_ID=12|VOLUME=3". The tuple holds the last issue date in Item1 and the first in
        ''' Item2.
        ''' </summary>
        Private Sub FetchIssueDatesForCurrentVolume()
            Dim oSelectRequest As New SelectRequest
            Dim oDataSet As DataSet = Nothing
            Dim oDataRow As DataRow = Nothing
            Dim oLastAndFirstIssueDateTuple As Tuple(Of DateTime, DateTime)

            Dim strKey As String = String.Format("PRODUCT_ID={0}|VOLUME={1}", Me.ProductId, Me.Volume)
            If DirectCast(Me.Container, ISubscriptionIssues).VolumeFirstLastIssueDateTable.Contains(strKey) Then
                oLastAndFirstIssueDateTuple = DirectCast(Me.Container, ISubscriptionIssues).VolumeFirstLastIssueDateTable(strKey)
                _LastIssueDateForCurrentVolume = oLastAndFirstIssueDateTuple.Item1
                _FirstIssueDateForCurrentVolume = oLastAndFirstIssueDateTuple.Item2
            Else
                With oSelectRequest
                    .AddTable("SUB_ISSUE")
                    ' A single aggregate row returns both the latest and the earliest ISSUE_DATE
                    ' for the volume.
                    .AddColumn("max(ISSUE_DATE) LastIssueDate ,min(ISSUE_DATE) FirstIssueDate")
                    .AddCondition($"PRODUCT_ID={Me.ProductId} And VOLUME={Me.Volume}")
                End With


                oDataSet = ReturnDataSet(oSelectRequest)
                ' Only a single-row result is cached. A failed query returns Nothing from
                ' ReturnDataSet, so nothing is cached and the next read queries again. NULL dates
                ' set the fields to DateTime.MinValue.
                If Not oDataSet Is Nothing AndAlso oDataSet.Tables.Count > 0 AndAlso Not oDataSet.Tables(0) Is Nothing AndAlso oDataSet.Tables(0).Rows.Count = 1 Then
                    oDataRow = oDataSet.Tables(0).Rows(0)
                    If Not oDataRow("LastIssueDate") Is Nothing AndAlso Not IsDBNull(oDataRow("LastIssueDate")) Then _LastIssueDateForCurrentVolume = oDataSet.Tables(0).Rows(0)("LastIssueDate") Else _LastIssueDateForCurrentVolume = DateTime.MinValue
                    If Not oDataRow("FirstIssueDate") Is Nothing AndAlso Not IsDBNull(oDataRow("FirstIssueDate")) Then _FirstIssueDateForCurrentVolume = oDataSet.Tables(0).Rows(0)("FirstIssueDate") Else _FirstIssueDateForCurrentVolume = DateTime.MinValue

                    ' The cached tuple stores date parts only, while the fields keep any time part
                    ' from this first fetch; later cache hits therefore return midnight values.
                    oLastAndFirstIssueDateTuple = Tuple.Create(_LastIssueDateForCurrentVolume.Date, _FirstIssueDateForCurrentVolume.Date)
                    DirectCast(Me.Container, ISubscriptionIssues).VolumeFirstLastIssueDateTable.Add(strKey, oLastAndFirstIssueDateTuple)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Checks whether ORDER_DETAIL has a line for this product in the SUB subsystem whose
        ''' LINE_STATUS_CODE is not "C". For issue-based products the issue date must fall between
        ''' CYCLE_BEGIN_DATE and GRACE_DATE. For volume-based products GRACE_DATE must equal the day
        ''' before the volume's first issue date, because that key has no operator and defaults to
        ''' EqualTo.
        ''' </summary>
        Private Function OrderExists() As Boolean
            Dim oGraceSelectionCriteria As Hashtable = New Hashtable
            Dim oCodeValueSelectionCriteria As Hashtable = New Hashtable
            Dim oCycleBeginDate As DateTime = Me.IssueDate
            Dim oOrgIssueDate As DateTime = Nothing

            Dim oTempProd As IProduct = Nothing
            Dim oSubProd As ISubscriptionProduct = Nothing
            ' The owning product is preferred when the root object is a product; otherwise the
            ' issue's own Product is used.
            If Not Me.RootObject() Is Nothing AndAlso TypeOf Me.RootObject Is IProduct Then
                oTempProd = Me.RootObject
            Else
                oTempProd = Me.Product
            End If
            If Not oTempProd Is Nothing Then
                oSubProd = oTempProd.SubscriptionProduct
            End If

            oGraceSelectionCriteria.Add("PRODUCT_ID", Me.ProductId)
            oGraceSelectionCriteria.Add("SUBSYSTEM", "SUB")
            oGraceSelectionCriteria.Add("LINE_STATUS_CODE", "C")
            If oSubProd.IsIssueBased Then

                ' When an existing row's IssueDate has been moved, orders are matched against the
                ' original date, because those orders were taken for the issue as it stood.
                If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Update) Then
                    oOrgIssueDate = Me.GetOriginalPropertyValue("IssueDate")
                    If oOrgIssueDate <> Date.MinValue AndAlso oOrgIssueDate <> Me.IssueDate Then
                        oCycleBeginDate = oOrgIssueDate
                    End If
                End If

                oGraceSelectionCriteria.Add("CYCLE_BEGIN_DATE", oCycleBeginDate)
                oGraceSelectionCriteria.Add("GRACE_DATE", oCycleBeginDate)

            ElseIf oSubProd.IsVolumeBased Then
                oGraceSelectionCriteria.Add("GRACE_DATE", FirstIssueDateForCurrentVolume.AddDays(-1))
            End If

            ' The operator table is keyed like the criteria table; a key with no operator entry is
            ' compared with EqualTo in IsRecordExist.
            oCodeValueSelectionCriteria.Add("LINE_STATUS_CODE", QueryOperatorType.NotEqualTo)
            If oSubProd.IsIssueBased Then
                oCodeValueSelectionCriteria.Add("CYCLE_BEGIN_DATE", QueryOperatorType.LessThanOrEqualTo)
                oCodeValueSelectionCriteria.Add("GRACE_DATE", QueryOperatorType.GreaterThanOrEqualTo)
            End If

            OrderExists = IsRecordExist("ORDER_DETAIL", oGraceSelectionCriteria, oCodeValueSelectionCriteria)
        End Function

        ''' <summary>
        ''' bResult starts as True, so a Nothing table name or criteria table, or an unsuccessful
        ''' query, all report that a record exists. Otherwise the result is True only when the
        ''' exists query returns at least one row.
        ''' </summary>
        Private Function IsRecordExist(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, ByVal ColumnOperator As Hashtable) As Boolean
            Dim bResult As Boolean = True
            If Not ColumnNameValues Is Nothing AndAlso Not TableName Is Nothing Then
                Dim oExistRequest As New ExistsRequest(TableName)
                With oExistRequest
                    .Tables.Add(TableName)
                    Dim qop As QueryOperatorType
                    For Each Key As String In ColumnNameValues.Keys
                        ' CInt converts the stored QueryOperatorType back to its integer value
                        ' before it is assigned to qop.
                        If Not ColumnOperator Is Nothing AndAlso ColumnOperator(Key) IsNot Nothing Then
                            qop = CInt(ColumnOperator(Key))
                        Else
                            qop = QueryOperatorType.EqualTo
                        End If
                        .QueryParameters.Add(TableName, Key, Key, ColumnNameValues(Key), ParameterDirection.Input, qop)
                    Next
                End With
                Dim oQueryResult As IQueryResult = App.Execute(oExistRequest)
                If oQueryResult.Success Then
                    bResult = oQueryResult.DataSet.Tables(0).Rows.Count > 0
                End If
            End If
            Return bResult
        End Function

        ''' <summary>
        ''' Each read goes through FetchIssueDatesForCurrentVolume, which queries only when the
        ''' container cache has no entry for the current product and volume.
        ''' </summary>
        Private ReadOnly Property LastIssueDateForCurrentVolume As DateTime
            Get
                FetchIssueDatesForCurrentVolume()
                Return _LastIssueDateForCurrentVolume
            End Get
        End Property

        Private ReadOnly Property FirstIssueDateForCurrentVolume As DateTime
            Get
                FetchIssueDatesForCurrentVolume()
                Return _FirstIssueDateForCurrentVolume
            End Get
        End Property

        ''' <summary>
        ''' Exceptions are not thrown to the caller; each one is logged as an SQLValidationIssue
        ''' carrying the message, a tag and the runtime type name, and the function then returns
        ''' Nothing.
        ''' </summary>
        Private Function ReturnDataSet(ByVal oSelectRequest As SelectRequest) As DataSet
            ReturnDataSet = Nothing
            Dim oResultSet As IResultSet = Nothing
            Try
                oResultSet = App.GetData(oSelectRequest)
                ReturnDataSet = oResultSet.Unpack
            Catch ex As Exception
                Me.ValidationIssues.Add(New API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
            End Try

        End Function

        ''' <summary>
        ''' The three issue checks are first asserted with a false condition before any exit, then
        ''' asserted true only where a rule below is broken. Nothing is checked while the container
        ''' is auto-generating issues, or until the product's date (and, for volume-based products,
        ''' a positive Volume) is set.
        ''' </summary>
        Private Sub OnIssueDateOrVolumeChange()
            Dim oTempProd As IProduct = Nothing
            Dim oSubProd As ISubscriptionProduct = Nothing

            IssueDateIsBeforeLastFulfilledIssueDateIssue.Assert(False, Me)
            OrderExistsWithIssueuptoFirstIssueOfVolume.Assert(False, Me)
            OrderExistsForSubscriptionIssue.Assert(False, Me)
            If DirectCast(Me.Container, ISubscriptionIssues).IsAutoGeneratingIssues Then
                Exit Sub
            End If

            If Not Me.RootObject() Is Nothing AndAlso TypeOf Me.RootObject Is IProduct Then
                oTempProd = Me.RootObject
            Else
                oTempProd = Me.Product
            End If
            If Not oTempProd Is Nothing Then
                oSubProd = oTempProd.SubscriptionProduct
            End If


            If Not ((oSubProd.IsVolumeBased() = True AndAlso Me.Volume > 0 AndAlso Me.IssueDate > Date.MinValue) OrElse (oSubProd.IsIssueBased AndAlso Me.IssueDate > Date.MinValue)) Then
                Return
            End If

            ' An issue dated on or before the product's last fulfilled issue date stops all
            ' further checks.
            If (oSubProd.LastFulFilledIssueDate <> Date.MinValue AndAlso oSubProd.LastFulFilledIssueDate >= Me.IssueDate) Then
                IssueDateIsBeforeLastFulfilledIssueDateIssue.Assert(True, Me, oSubProd.LastFulFilledIssueDate)
                Return
            End If

            ' Only the main issue (SupplementSeq 0) is checked against existing orders;
            ' supplements are skipped.
            If (oSubProd.IsIssueBased AndAlso Me.SupplementSeq = 0 AndAlso Me.OrderExists()) Then
                OrderExistsForSubscriptionIssue.Assert(True, Me)
            End If

            If oSubProd.IsVolumeBased Then
                ' The check applies only when the volume already has stored issue dates and the
                ' new IssueDate falls before the volume's first one. Each property read goes back
                ' through the container cache.
                If Me.LastIssueDateForCurrentVolume <> DateTime.MinValue OrElse Me.FirstIssueDateForCurrentVolume <> DateTime.MinValue Then
                    If Me.IssueDate < Me.FirstIssueDateForCurrentVolume Then
                        If Me.SupplementSeq = 0 AndAlso Me.OrderExists() Then
                            OrderExistsWithIssueuptoFirstIssueOfVolume.Assert(True, Me, Me.FirstIssueDateForCurrentVolume)
                        End If
                    End If
                End If
            End If

        End Sub
        ''' <summary>
        ''' Clears the filled flag only when the named child exists; an unknown name does nothing.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Not Me.Children.Item(ChildObjectName) Is Nothing Then
                Me.Children.Item(ChildObjectName).IsFilled = False
            End If
        End Sub
#End Region


#Region "NotifyPropertyChanged"
        ''' <summary>
        ''' Volume can be edited only for volume-based products. FulfilledQuantity is locked while
        ''' the row is built, and OnFillComplete unlocks it.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Me.ReadOnly("Volume") = Not (Me.Product.SubscriptionProduct.IsVolumeBased)
            Me.ReadOnly("FulfilledQuantity") = True
            Me.ReadOnly("SupplementSeq") = (IssueSeq <= 0)
        End Sub
#End Region

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.ReadOnly("FulfilledQuantity") = False
            Me.ReadOnly("SupplementSeq") = (IssueSeq <= 0)
        End Sub

        ''' <summary>
        ''' The container's update command comes first in the request set, and this object's base
        ''' commands are added after it.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            GetCommands = DirectCast(Me.Container, ISubscriptionIssues).GetUpdateCommand
            GetCommands.Add(MyBase.GetCommands)
        End Function

    End Class


    ''' <summary>
    ''' Adds a cancellation flag, worked out lazily, to the generated fulfilment record.
    ''' </summary>
    <Serializable()> Public Class SubscriptionIssueFulfillment
        Inherits Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionIssueFulfillment
        ''' <summary>
        ''' Nothing means the flag has not been worked out yet; once set, it is kept for the life of
        ''' the object and later status changes are not picked up.
        ''' </summary>
        Private _IsLineCancelled As Boolean?

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property IsLineCancelled As Boolean
            Get
                Dim ColumnNameValue As Hashtable = Nothing
                If Not _IsLineCancelled.HasValue Then
                    ' With an order detail parent, the flag comes from that parent's status
                    ' string; otherwise it comes from a lookup of ORDER_DETAIL for this order
                    ' number and line with status "C".
                    If Not IsNothing(Me.ParentObject) AndAlso TypeOf Me.ParentObject Is API.OrderInfo.IOrderDetail Then
                        _IsLineCancelled = StringsEqual(DirectCast(Me.ParentObject, API.OrderInfo.IOrderDetail).LineStatusCodeString, "C")
                    Else
                        ColumnNameValue = New Hashtable()
                        ColumnNameValue.Add("ORDER_NO", Me.OrderNumber)
                        ColumnNameValue.Add("ORDER_LINE_NO", Me.OrderLineNumber)
                        ColumnNameValue.Add("LINE_STATUS_CODE", "C")
                        _IsLineCancelled = FundRaisingCommon.IsRecordExist("ORDER_DETAIL", ColumnNameValue, Nothing)
                    End If
                End If
                Return _IsLineCancelled
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Adds no members; each constructor forwards its arguments to the generated base.
    ''' </summary>
    <Serializable()> Public Class SubscriptionPostalZoneDetail
        Inherits Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionPostalZoneDetail

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
    End Class

    ''' <summary>
    ''' Adds no members; each constructor forwards its arguments to the generated base.
    ''' </summary>
    <Serializable()> Public Class SubscriptionPostalZoneMaster
        Inherits Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionPostalZoneMaster

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
    End Class


End Namespace
