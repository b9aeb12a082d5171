' Wraps the generated sales-tax definition with rules driven by its calculation method (STATE,
' CITY, COUNTY or POSTAL). Choosing a method clears the location fields that method does not use,
' and SetRequiredProperties sets read-only and required flags so only the matching fields can be
' entered. Most setters skip unchanged values and route real changes through IsChangeValid, which
' refuses edits to a fetched or modified record already referenced by AR transaction taxes. Postal
' bounds are checked against the postal-code table. Validate re-applies the method's required
' fields and then checks that a non-blank liability account exists as an active tax liability
' account in the GL master.
Imports System.Runtime.Serialization
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.SqlObjects

Namespace OrderInfo
    <Serializable()>
    Public Class OrderSalesTax
        Inherits CALNENIX.API.Generated.OrderInfo.OrderSalesTax

#Region "Declarations"
        ''' <summary>
        ''' Calculation-method codes compared against CalcMethodCodeString; each one decides which
        ''' location fields are editable, required or cleared.
        ''' </summary>
        Private Const C_STATE As String = "STATE"
        Private Const C_CITY As String = "CITY"
        Private Const C_COUNTY As String = "COUNTY"
        Private Const C_POSTAL As String = "POSTAL"

        Private _StateCodeList As API.Core.ICodeList
        ''' <summary>
        ''' Cached GL account master lookup used by LiabilityAccountDescription; Nothing means the
        ''' lookup has not run yet or ResetAccount has cleared it.
        ''' </summary>
        Private oFGLMasters As IGLAccountMasters = Nothing
        ''' <summary>
        ''' Description found by that lookup; it stays empty when no GL account matches.
        ''' </summary>
        Private acctDescr As String = ""
#End Region

#Region " Constructors "
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Constructor with schema
        ''' </summary>
        ''' <param name="Schema">The schema object of this new instance</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Clears location fields the current method does not use, so a record switched from CITY
        ''' to STATE does not keep its old City. POSTAL keeps the postal bounds and clears City and
        ''' County; the other three methods clear both postal bounds. Nothing happens until company,
        ''' country and method are all filled in.
        ''' </summary>
        Private Sub ResetValueOnChange()
            If CompanyNumberString.Length > 0 AndAlso CountryCodeString.Length > 0 AndAlso CalcMethodCodeString.Length > 0 Then
                Select Case CalcMethodCodeString
                    Case C_STATE
                        'Make city and  county as blank if state is selected
                        City = Nothing
                        County = Nothing
                        PostalHigh = Nothing
                        PostalLow = Nothing
                    Case C_CITY
                        'Make county blank if city is selected
                        County = Nothing
                        PostalHigh = Nothing
                        PostalLow = Nothing
                    Case C_COUNTY
                        'Make city blank if county is selected
                        City = Nothing
                        PostalHigh = Nothing
                        PostalLow = Nothing
                    ' StateCode is left untouched here, even though SetRequiredProperties makes it
                    ' read-only for POSTAL.
                    Case C_POSTAL
                        City = Nothing
                        County = Nothing
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Applies the field rules for the given method. Postal bounds are editable only for
        ''' POSTAL, StateCode is read-only only for POSTAL, County is editable only for COUNTY and
        ''' City only for CITY; then the matching schema columns are marked required. It is called
        ''' from the CalcMethodCode getter and setter and from Validate, and does nothing while
        ''' company, country or method is blank. An unrecognised method still gets the read-only
        ''' flags (City, County and postal locked, StateCode open) but leaves the required flags as
        ''' they were.
        ''' </summary>
        Private Sub SetRequiredProperties(ByVal CalcMethod As String)
            If Not String.IsNullOrWhiteSpace(CompanyNumberString) _
            AndAlso Not String.IsNullOrWhiteSpace(CountryCodeString) _
            AndAlso Not String.IsNullOrWhiteSpace(CalcMethod) Then
                ' STA-6988 - 3
                ' Disable notififcation of property changed event, so that UI fields will not refresh yet.
                Me.Container.DisableNotifyPropertyChange(True)
                ' The parent's notifications are switched off here and back on just after the
                ' flags are set, so the two levels must stay paired if steps are added in between.
                If Not ParentObject Is Nothing Then
                    ParentObject.DisableNotifyPropertyChange = True
                End If
                Me.ReadOnly("PostalHigh") = CalcMethod <> C_POSTAL
                Me.ReadOnly("PostalLow") = CalcMethod <> C_POSTAL
                Me.ReadOnly("StateCode") = CalcMethod = C_POSTAL
                Me.ReadOnly("County") = (CalcMethod <> C_COUNTY)
                Me.ReadOnly("City") = (CalcMethod <> C_CITY)
                ' Notifications are back on before the tax level default below, so that assignment
                ' is not made under suppression.
                Me.Container.DisableNotifyPropertyChange(False)
                If Not ParentObject Is Nothing Then
                    ParentObject.DisableNotifyPropertyChange = False
                End If

                ' Only when no tax level is set yet, the tax-level list entry keyed by the method
                ' string becomes the default (method CITY picks the CITY entry); an existing tax
                ' level is kept.
                If TaxLevelCode Is Nothing OrElse TaxLevelCodeString Is Nothing OrElse TaxLevelCodeString.Length = 0 Then
                    TaxLevelCode = TaxLevelCode.List(CalcMethod).ToCodeObject
                End If

                Select Case CalcMethod
                    Case C_STATE
                        Me.Schema.Item("StateCode").IsRequired = True
                        Me.Schema.Item("PostalHigh").IsRequired = False
                        Me.Schema.Item("PostalLow").IsRequired = False
                        Me.Schema.Item("County").IsRequired = False
                        Me.Schema.Item("City").IsRequired = False
                    Case C_CITY
                        Me.Schema.Item("StateCode").IsRequired = True
                        Me.Schema.Item("City").IsRequired = True
                        Me.Schema.Item("PostalHigh").IsRequired = False
                        Me.Schema.Item("PostalLow").IsRequired = False
                        Me.Schema.Item("County").IsRequired = False
                    Case C_COUNTY
                        Me.Schema.Item("StateCode").IsRequired = True
                        Me.Schema.Item("County").IsRequired = True
                        Me.Schema.Item("City").IsRequired = False
                        Me.Schema.Item("PostalHigh").IsRequired = False
                        Me.Schema.Item("PostalLow").IsRequired = False
                    ' POSTAL is the only case that does not require StateCode; both postal bounds
                    ' are required instead.
                    Case C_POSTAL
                        Me.Schema.Item("PostalHigh").IsRequired = True
                        Me.Schema.Item("PostalLow").IsRequired = True
                        Me.Schema.Item("StateCode").IsRequired = False
                        Me.Schema.Item("County").IsRequired = False
                        Me.Schema.Item("City").IsRequired = False

                End Select

            End If
        End Sub

        ''' <summary>
        ''' Returns False, so the caller drops its assignment, when the record came from the
        ''' database (fetched or modified) and has at least one AR transaction tax. The Assert call
        ''' gets the same condition and the column name, which ties the issue to that field. Records
        ''' in any other state, new ones included, always pass.
        ''' </summary>
        Private Function IsChangeValid(ByVal ColName As String) As Boolean
            Dim retVal As Boolean = True
            If Me.ObjectState = Enumerations.BusinessObjectState.Fetched OrElse Me.ObjectState = Enumerations.BusinessObjectState.Modified Then
                OrderExistsForSaleTaxDefintionIssue.Assert(Me.ARTransactionTaxes.Count > 0, Me, ColName)
                If Me.ARTransactionTaxes.Count > 0 Then
                    retVal = False
                End If
            End If
            Return retVal
        End Function

#End Region

#Region " Framework Methods "

        ''' <summary>
        ''' Build the row for the Business Object, based on mapping information
        ''' in the schema
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' After the base row is built, a blank country defaults to the organisation's default
            ' country from the cached application data.
            If CountryCodeString.Length = 0 Then
                CountryCode = CountryCode.List(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrganizationId).DefaultCountryCodeString).ToCodeObject
            End If
        End Sub
#End Region

#Region "Public Properties"
        Public Overrides Property CalcMethodCode() As API.Core.ICode
            Get
                ' Every read re-applies the read-only and required flags, so a record loaded from
                ' the database gets them as soon as its method is read.
                SetRequiredProperties(MyBase.CalcMethodCodeString)
                Return (MyBase.CalcMethodCode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                'STAT-CR 4580 - Allow to change 'Calculation Method Code' even if the existing Tax codes are used in any order
                Dim strOldVal As String = CalcMethodCodeString
                ' Re-assigning the same code, or any change IsChangeValid refuses, is ignored;
                ' Value.Code is read first, so Value cannot be Nothing here.
                If Not (Common.Utilities.StringsEqual(strOldVal, Value.Code)) AndAlso
                        IsChangeValid("CalcMethodCode") Then
                    MyBase.CalcMethodCode = Value
                    'Add default effective begin date to current date
                    Me.EffectiveBeginDate = Global.App.ServerDateTime.Date
                    ' This runs after the base has stored the new method, so the City, County and
                    ' postal setters called by ResetValueOnChange see it. Each of them then takes
                    ' its non-matching branch and stores an empty string rather than Nothing.
                    If CalcMethodCodeString.Length > 0 Then
                        ResetValueOnChange()
                        SetRequiredProperties(Value.Code)
                    End If


                End If
            End Set
        End Property

        'Condition added for JIRA IV-37 so that tax percent cannot be updated to blank value
        Public Overrides Property TaxPct() As Decimal
            Get
                Return (MyBase.TaxPct)
            End Get
            Set(ByVal Value As Decimal)
                ' Old and new percentages are compared by their string forms; equal text skips the
                ' assignment, and a different value is stored only if IsChangeValid allows it.
                If Not (Common.Utilities.StringsEqual(CStr(MyBase.TaxPct), CStr(Value))) AndAlso
                        IsChangeValid("TaxPct") Then
                    MyBase.TaxPct = Value
                End If
            End Set
        End Property

        Public Overrides Property PostalHigh() As String
            Get
                Return MyBase.PostalHigh
            End Get
            Set(ByVal Value As String)
                ' A bound is kept only when the method is POSTAL and the code is found in the
                ' postal-code table, narrowed to the current state if one is set. Otherwise it is
                ' blanked, so a non-POSTAL method and an unknown code both leave it empty. The
                ' postal lookup runs only for POSTAL, and the blanking branch does not consult
                ' IsChangeValid.
                If Common.Utilities.StringsEqual(Me.CalcMethodCodeString, C_POSTAL) _
                AndAlso Me.IsPostalCodeValidForState(Value) Then
                    'STAT DE#2244
                    If Not (Common.Utilities.StringsEqual(MyBase.PostalHigh, Value)) Then
                        If IsChangeValid("PostalHigh") Then
                            MyBase.PostalHigh = Value
                        End If
                    End If
                Else
                    MyBase.PostalHigh = ""
                End If
            End Set
        End Property
        ''' <summary>
        ''' Runs an exists query on APP_POSTAL_CODE for the given code, adding a STATE_CODE filter
        ''' when a state is set. When the query succeeds, a nonzero row count converts to True and
        ''' zero to False. When it does not succeed, the function returns True and the code is
        ''' accepted.
        ''' </summary>
        Private Function IsPostalCodeValidForState(ByVal ZipCode As String) As Boolean
            Dim bValid As Boolean = True
            Dim oQueryRequest As SqlObjects.IBaseRequest
            Dim oQueryResult As SqlObjects.IQueryResult

            oQueryRequest = New SqlObjects.ExistsRequest("APP_POSTAL_CODE")
            With CType(oQueryRequest, SqlObjects.ExistsRequest)
                .Tables.Add("APP_POSTAL_CODE")
                .QueryParameters.Add("APP_POSTAL_CODE", "POSTAL_CODE", "POSTAL_CODE", ZipCode)
                'STAT DE 3483
                'add state code to the query if it exists
                If StateCodeString.Length > 0 Then
                    .QueryParameters.Add("APP_POSTAL_CODE", "STATE_CODE", "STATE_CODE", StateCodeString)
                End If
            End With
            oQueryResult = App.Execute(oQueryRequest)
            If oQueryResult.Success Then
                bValid = CType(oQueryResult.DataSet.Tables(0).Rows.Count, Boolean)
            End If
            Return bValid
        End Function
        Public Overrides Property PostalLow() As String
            Get
                Return MyBase.PostalLow
            End Get
            Set(ByVal Value As String)
                ' Same rules as PostalHigh. The two bounds are checked independently, and nothing
                ' here compares low against high.
                If Common.Utilities.StringsEqual(Me.CalcMethodCodeString, C_POSTAL) _
                AndAlso Me.IsPostalCodeValidForState(Value) Then
                    If Not (Common.Utilities.StringsEqual(MyBase.PostalLow, Value)) Then
                        If IsChangeValid("PostalLow") Then
                            MyBase.PostalLow = Value
                        End If
                    End If
                Else
                    MyBase.PostalLow = ""
                End If
            End Set
        End Property

        Public Overrides Property StateCode() As API.Core.ICode
            Get
                Return (MyBase.StateCode)
            End Get
            Set(ByVal Value As API.Core.ICode)
                ' A new state code is stored only when it differs from the current one and
                ' IsChangeValid allows it. Existing postal bounds are not rechecked against the
                ' new state.
                If Not Common.Utilities.StringsEqual(MyBase.StateCodeString, Value.Code) _
                AndAlso IsChangeValid("StateCode") Then
                    MyBase.StateCode = Value
                End If
            End Set
        End Property

        Public Overrides Property LiabilityAccount() As String
            Get
                Return (MyBase.LiabilityAccount)
            End Get
            Set(ByVal Value As String)
                ' The account goes through IsChangeValid even when unchanged. The cached
                ' description is not refreshed here; ResetAccount clears it.
                If IsChangeValid("LiabilityAccount") Then
                    MyBase.LiabilityAccount = Value
                End If
            End Set
        End Property

        Public Overrides Property EffectiveBeginDate() As Date
            Get
                Return (MyBase.EffectiveBeginDate)
            End Get
            Set(ByVal Value As Date)
                'STAT - CR - 4580 - Allow to change Effective begin date even if the existing Tax codes are used in any order
                If Not Common.Utilities.StringsEqual(CStr(MyBase.EffectiveBeginDate), CStr(Value)) Then
                    MyBase.EffectiveBeginDate = Value
                End If

            End Set
        End Property

        Public Overrides Property EffectiveEndDate() As Date
            Get
                Return (MyBase.EffectiveEndDate)
            End Get
            Set(ByVal Value As Date)
                If Not Common.Utilities.StringsEqual(CStr(MyBase.EffectiveEndDate), CStr(Value)) Then
                    ' An end date is accepted when it is Date.MinValue (treated as unset, as in
                    ' OnFillComplete) or strictly later than the begin date, so an end date equal
                    ' to the begin date is rejected.
                    If Equals(value, Date.MinValue) OrElse value > EffectiveBeginDate Then
                        MyBase.EffectiveEndDate = Value
                    Else
                        ' A rejected date is not stored. An InvalidEndDateIssue is added under
                        ' this object's key, and if that issue has already been responded to it is
                        ' removed straight away.
                        Dim key As String = InvalidEndDateIssue.GetKey(Me)
                        ValidationIssues.Add(New InvalidEndDateIssue(Me, CStr(EffectiveBeginDate), CStr(Value)))
                        If ValidationIssues.Item(key).Responded Then
                            ValidationIssues.Remove(key)
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ShippingTaxableFlag() As Boolean
            Get
                Return (MyBase.ShippingTaxableFlag)
            End Get
            Set(ByVal Value As Boolean)
                ' The flag is compared by its string form (True or False), then gated by
                ' IsChangeValid like the other tax-defining fields.
                If Not Common.Utilities.StringsEqual(CStr(MyBase.ShippingTaxableFlag), CStr(Value)) Then
                    If IsChangeValid("ShippingTaxableFlag") Then
                        MyBase.ShippingTaxableFlag = Value
                    End If
                End If
            End Set
        End Property

        'STAT-DE 3175 
        Public Overrides Property County() As String
            Get
                Return (MyBase.County)
            End Get
            Set(ByVal Value As String)
                ' County is stored only while the method is COUNTY. For any other method the
                ' setter writes an empty string whatever value is passed, which is how
                ' ResetValueOnChange clears it.
                If Common.Utilities.StringsEqual(Me.CalcMethodCodeString, C_COUNTY) Then
                    If Not (Common.Utilities.StringsEqual(MyBase.County, Value)) Then
                        If IsChangeValid("County") Then
                            MyBase.County = Value
                        End If
                    End If
                Else
                    MyBase.County = ""
                End If
            End Set
        End Property

        'STAT-DE 3175 
        Public Overrides Property City() As String
            Get
                Return (MyBase.City)
            End Get
            Set(ByVal Value As String)
                ' Same pattern as County, tied to the CITY method.
                If Common.Utilities.StringsEqual(Me.CalcMethodCodeString, C_CITY) Then
                    If Not (Common.Utilities.StringsEqual(MyBase.City, Value)) Then
                        If IsChangeValid("City") Then
                            MyBase.City = Value
                        End If
                    End If
                Else
                    MyBase.City = ""
                End If
            End Set
        End Property
#End Region

#Region "Virtual Methods"

        ''' <summary>
        ''' Validate the object
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            ' Required flags are refreshed before base validation, so the base check sees the
            ' fields required by the current method. The account check that follows passes for a
            ' blank account and flags only a non-blank account that is not found.
            SetRequiredProperties(MyBase.CalcMethodCodeString)
            MyBase.Validate()
            'CHECK FOR THE VALID LIABILITY ACCOUNT NUMBER
            InValidAccountIssue.Assert(Not (String.IsNullOrEmpty(Me.LiabilityAccount) OrElse IsAccountExists()), Me)
        End Sub

        Public Overrides ReadOnly Property LiabilityAccountDescription() As String
            Get
                'added the GL code

                If oFGLMasters Is Nothing Then
                    ' Runs once. The first read filters GL account masters by organisation,
                    ' company and the current liability account and caches both the collection and
                    ' the first match's description. Later reads return the cached text even after
                    ' LiabilityAccount changes, until ResetAccount clears it. No match leaves the
                    ' text empty, and because the collection is kept, the lookup is not retried.
                    oFGLMasters = CType(GetCollection(Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
                    With oFGLMasters
                        With .Filter
                            .Add("OrganizationId", Me.OrganizationId)
                            .Add("CompanyNumber", Me.CompanyNumberString)
                            .Add("Account", Me.LiabilityAccount)
                        End With
                        .Fill()
                        If .Count > 0 Then
                            acctDescr = .Item(0).Description
                        End If
                    End With
                End If
                Return acctDescr

            End Get
        End Property

        Public Overrides ReadOnly Property KeyValue() As String
            Get
                ' Pipe-separated key of organisation, unit, company, country, tax category,
                ' method, state, county and both postal bounds. City is not included, so two CITY
                ' records that differ only by city give the same key.
                Return String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}", _
                                     Me.OrganizationId, _
                                     Me.OrganizationUnitId, _
                                     Me.CompanyNumberString, _
                                     Me.CountryCodeString, _
                                     Me.TaxCategoryCodeString, _
                                     Me.CalcMethodCodeString, _
                                     Me.StateCodeString, _
                                     Me.County, _
                                     Me.PostalLow, _
                                     Me.PostalHigh)
            End Get
        End Property

        ''' <summary>
        ''' Added for APAR-CR-1545 : RESET GL ACCOUNT DESCRIPTION 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ResetAccount() As Boolean
            Dim bResetGLAcct As Boolean = False
            ' Dropping the cached collection and text makes the next LiabilityAccountDescription
            ' read run a fresh lookup; the function returns True in every case.
            oFGLMasters = Nothing
            acctDescr = ""
            Return True
        End Function

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            'Rules - FIX The 'Effective begin date' and 'Effective end date' to Read only when read from Database
            Me.ReadOnly("EffectiveBeginDate") = (MyBase.EffectiveBeginDate <> Date.MinValue)
            ' A date that is still Date.MinValue after loading stays editable; only dates that
            ' were actually set are locked.
            Me.ReadOnly("EffectiveEndDate") = (MyBase.EffectiveEndDate <> Date.MinValue)
        End Sub
#End Region

#Region "Check the existance of the liability account in the GL account master"
        Private Function IsAccountExists() As Boolean

            ' Searches FGL_ACCOUNT_MASTER for the liability account within this organisation and
            ' company, with active flag Y, function code TAX and class code L.
            Dim htSearch As New Hashtable

            'COMPANY_NUMBER, ACCOUNT, ACCOUNT_FUNCTION_CODE, ACCOUNT_CLASS_CODE
            htSearch.Add("ORG_ID", Me.OrganizationId)
            htSearch.Add("ACCOUNT", Me.LiabilityAccount)
            htSearch.Add("ACTIVE_FLAG", "Y")
            htSearch.Add("ACCOUNT_FUNCTION_CODE", "TAX")
            htSearch.Add("ACCOUNT_CLASS_CODE", "L")
            htSearch.Add("COMPANY_NUMBER", Me.CompanyNumberString)
            Return FundRaisingCommon.IsRecordExist("FGL_ACCOUNT_MASTER", htSearch, Nothing)

        End Function
#End Region

    End Class
End Namespace
