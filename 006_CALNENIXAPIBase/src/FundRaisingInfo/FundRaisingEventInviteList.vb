' Builds the choices for an invite list that is driven by a query. Choosing a query category loads
' a document dataset and a column dataset for that category. The documents become the query-name
' choices. Choosing a query name then fills ListQuerySql and the field choices from those same
' datasets. Setting QueryCategoryValue starts a cascade: it reloads both datasets and the name
' list, then clears ListQueryName, and that setter rebuilds the field list and clears
' QueryCustomerField. Both lists are kept in the application code cache, and
' RefreshCategoryNameList forces one rebuild of the cached name list for the current category. The
' second class takes an invite detail's invitee name from its customer.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.ThirdPartyInterfaces

Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingEventInviteList
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventInviteList

        ''' <summary>
        ''' Created the first time QueryCategoryCode is read; its List supplies the category
        ''' choices.
        ''' </summary>
        Private _oCategoryCode As ICode = Nothing
        ''' <summary>
        ''' Field choices for the current query name. GetQueryCategoryFieldList either rebuilds this
        ''' list or fetches it from the cache.
        ''' </summary>
        Private _oCategoryFieldList As CodeList = Nothing
        ''' <summary>
        ''' Query-name choices for the current category. It stays Nothing until GetCategoryNameList
        ''' first runs, which happens only when the category value changes.
        ''' </summary>
        Private _oCategoryNameList As ICodeList = Nothing
        ''' <summary>
        ''' These two datasets are filled together by GetCategoryNameList, whether or not its cache
        ''' lookup hits. The field list and the query SQL read whatever the last such lookup left
        ''' here.
        ''' </summary>
        Private _dsWebiColumns As DataSet = Nothing
        Private _dsWebiDocuments As DataSet = Nothing

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Every newly built row is owned by the signed-in user.
            ListOwner = [Global].App.Context.UserId
        End Sub

        Public Overrides Property CreationMethodCode As Core.ICode
            Get
                Return MyBase.CreationMethodCode
            End Get

            Set(value As Core.ICode)
                MyBase.CreationMethodCode = value
                SetRelatedPropertyValues()
            End Set
        End Property

        Public Overrides Property QueryCategoryCode As Core.ICodeList
            Get
                ' The lookup is made once and reused, so each read returns the same lookup's List.
                If (_oCategoryCode Is Nothing) Then _oCategoryCode = New QueryCategoryCodeLookup(Me)
                Return If(_oCategoryCode Is Nothing, Nothing, CType(_oCategoryCode, ICode).List)
            End Get
            Set(ByVal value As Core.ICodeList)

            End Set
        End Property

        Public Overrides Property QueryCategoryValue As String
            Get
                Return MyBase.QueryCategoryValue
            End Get
            Set(ByVal value As String)
                ' The old value is read before the base assignment, so only a real change reloads
                ' the lists. Assigning the same category again keeps the current lists.
                Dim oldCategoryCode As String = MyBase.QueryCategoryValue
                MyBase.QueryCategoryValue = value
                If Not Utilities.StringsEqual(oldCategoryCode, value) Then
                    GetCategoryNameList()
                    NotifyPropertyChanged("QueryCategoryName")
                    ' This assignment goes through the overridden ListQueryName setter. That
                    ' setter resets ListQuerySql, rebuilds the field list for an empty name and
                    ' clears QueryCustomerField, so no choice from the previous category remains.
                    ListQueryName = ""
                    NotifyPropertyChanged("ListQueryName")
                End If
            End Set
        End Property

        Public Overrides Property QueryCategoryName As Core.ICodeList
            Get
                Return _oCategoryNameList
            End Get
            Set(value As Core.ICodeList)
            End Set
        End Property

        Public Overrides Property ListQueryName As String
            Get
                Return MyBase.ListQueryName()
            End Get
            Set(ByVal value As String)
                ' Every assignment does this work, even one that repeats the current value: it
                ' recomputes ListQuerySql and the field list and clears QueryCustomerField.
                MyBase.ListQueryName() = value
                GetQueryCategoryFieldList()
                NotifyPropertyChanged("QueryCategoryField")
                QueryCustomerField = ""
            End Set
        End Property

        Public Overrides Property QueryCategoryField As Core.ICodeList
            Get
                Return _oCategoryFieldList
            End Get
            Set(value As Core.ICodeList)
            End Set
        End Property


        Public Overrides Property RefreshCategoryNameList As Boolean
            Get
                Return MyBase.RefreshCategoryNameList()
            End Get
            Set(ByVal value As Boolean)
                ' Setting True first blanks the category while the base flag is still False, so
                ' the blanking clears nothing from the cache. Restoring the category then counts
                ' as a change and calls GetCategoryNameList again. For example, "7" goes to "" and
                ' back to "7"; if MarketingList:CategoryNameList:7 is cached, that call drops it,
                ' resets the flag and rebuilds the list. If the category was already empty, or the
                ' key was not cached, the flag stays True until a later cache hit uses it up.
                Dim oldCategoryCode As String = String.Empty
                If value Then
                    oldCategoryCode = QueryCategoryValue
                    QueryCategoryValue = ""
                End If
                MyBase.RefreshCategoryNameList = value
                If MyBase.RefreshCategoryNameList Then
                    QueryCategoryValue = oldCategoryCode
                End If
            End Set
        End Property

        Private Sub SetRelatedPropertyValues()

        End Sub

        Private Sub GetCategoryNameList()

            Dim CacheKey As String = String.Format("MarketingList:CategoryNameList:{0}", MyBase.QueryCategoryValue)
            ' The document and column lists belong to this invite list, so they are looked up
            ' whether or not the name list comes from the cache.
            _dsWebiDocuments = Nothing
            _dsWebiColumns = Nothing
            Dim blnLookupFailed As Boolean = False
            If Not StringsEqual(QueryCategoryValue, "") Then
                ' CInt runs inside the Try. A non-numeric category therefore counts as a failed
                ' lookup, exactly like a service call that throws.
                Try
                    BusinessObjectsInterface.GetListofWebiDocuments(BusinessContext.OrgId, BusinessContext.OrgUnitId, CInt(QueryCategoryValue), _dsWebiDocuments, _dsWebiColumns)
                Catch ex As Exception
                    blnLookupFailed = True
                End Try
            End If
            If [Global].App.CodeCache.Contains(CacheKey) Then
                ' The cached entry is bypassed only once. The entry is dropped and the flag is
                ' reset through the property setter; because the value is False, the setter does
                ' no category juggling. The list is then rebuilt and stored below.
                If RefreshCategoryNameList Then
                    [Global].App.CodeCache.Clear(CacheKey)
                    RefreshCategoryNameList = False
                Else
                    _oCategoryNameList = CType([Global].App.CodeCache.Fetch(CacheKey), CALNENIX.API.Core.ICodeList)
                    Exit Sub
                End If
            End If

            ' The list starts empty, so a skipped or throwing lookup leaves an empty list. Only a
            ' skipped or completed lookup is cached under this key.
            _oCategoryNameList = New CALNENIX.API.Core.CodeList

            Dim strQueryName As String

            If Not _dsWebiDocuments Is Nothing Then
                If _dsWebiDocuments.Tables.Count > 0 Then
                    If Not _dsWebiDocuments.Tables(0) Is Nothing Then
                        For Each drWebiDocument As DataRow In _dsWebiDocuments.Tables(0).Rows
                            ' Column 1 gives the display name, cut at the first underscore unless
                            ' the underscore is the first character. For example, "Donors_Q1"
                            ' becomes "Donors", while "_Draft" stays whole. Column 0 is used as
                            ' the code.
                            strQueryName = CStr(drWebiDocument(1))
                            If (Not String.IsNullOrEmpty(strQueryName)) Then
                                If strQueryName.IndexOf("_") > 0 Then
                                    strQueryName = strQueryName.Substring(0, strQueryName.IndexOf("_"))
                                End If
                            End If
                            _oCategoryNameList.Add(CStr(drWebiDocument(0)), strQueryName)
                        Next
                    End If
                End If
            End If

            If Not blnLookupFailed Then
                [Global].App.CodeCache.Store(CacheKey, _oCategoryNameList)
            End If
        End Sub

        Private Sub GetQueryCategoryFieldList()

            Dim drCategoryFieldList() As DataRow = Nothing
            Dim strQueryName As String = ""
            ' This runs before the cache check, so ListQuerySql is refreshed even when the field
            ' list comes from the cache. Its return value is the matched document's name, which is
            ' used to select column rows.
            strQueryName = GetListQuerySql()

            Dim CacheKey As String = String.Format("MarketingList:CategoryFieldList:{0}", MyBase.ListQueryName)
            If [Global].App.CodeCache.Contains(CacheKey) Then
                _oCategoryFieldList = CType([Global].App.CodeCache.Fetch(CacheKey), CALNENIX.API.Core.CodeList)
                Exit Sub
            End If

            _oCategoryFieldList = New CodeList
            If Not StringsEqual(MyBase.ListQueryName, "") Then
                If Not _dsWebiColumns Is Nothing AndAlso _dsWebiColumns.Tables(0).Rows.Count > 0 Then
                    ' Column rows are matched on that name, with single quotes doubled for the
                    ' filter expression. Column 2 serves as both code and description.
                    drCategoryFieldList = _dsWebiColumns.Tables(0).Select("list_query_name='" + strQueryName.Replace("'", "''") + "'")
                    For Each drCategoryField As DataRow In drCategoryFieldList
                        _oCategoryFieldList.Add(CStr(drCategoryField(2)), CStr(drCategoryField(2)))
                    Next
                End If
            End If

            ' When there is no column dataset (empty category or failed lookup), the empty list is
            ' returned but not cached.
            If Not _dsWebiColumns Is Nothing Then
                [Global].App.CodeCache.Store(CacheKey, _oCategoryFieldList)
            End If
        End Sub

        ''' <summary>
        ''' ListQueryName holds an identifier that is compared with LIST_QUERY_ID. Exactly one
        ''' matching row is needed; zero or several matches leave ListQuerySql empty and return an
        ''' empty name.
        ''' </summary>
        Private Function GetListQuerySql() As String
            Dim drList() As DataRow = Nothing
            Dim strListQuerySql As String = ""

            ListQuerySql = ""
            If MyBase.ListQueryName.Length > 0 Then
                If Not _dsWebiDocuments Is Nothing Then
                    If Not _dsWebiDocuments.Tables(0) Is Nothing Then
                        If _dsWebiDocuments.Tables(0).Rows.Count > 0 Then
                            drList = _dsWebiDocuments.Tables(0).Select("LIST_QUERY_ID='" & MyBase.ListQueryName.Replace("'", "''") & "'")
                            If Not drList Is Nothing AndAlso drList.Length = 1 Then
                                strListQuerySql = drList(0)("LIST_QUERY_NAME").ToString()
                                ListQuerySql = CStr(drList(0)("list_query_string"))
                            End If
                        End If
                    End If
                End If
            End If

            Return strListQuerySql
        End Function

    End Class


    <Serializable()> _
    Public Class FundRaisingEventInviteListDetail
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventInviteListDetail


        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Takes the linked customer's label name; this detail stores no invitee name of its own.
        ''' </summary>
        Public Overrides ReadOnly Property InviteeName As String
            Get
                Return CustomerInfo.LabelName
            End Get
        End Property

    End Class

End Namespace
