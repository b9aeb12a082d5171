' Keeps a marketing list's mapping header consistent as its codes change. It locks, clears and
' defaults dependent fields, and it rejects setters that do not fit the current list record type.
' The column list comes from the APP_META_VIEW_COLUMN metadata query in GetListMasterDetail, which
' PopulateTable uses to create one detail mapping per target property when there are no details
' yet. The same query turns a customer duplicate-check property into the detail's target name
' during validation. Validate marks required fields first, then runs the base checks, then adds
' the delimiter, duplicate-check and minimum-mapping issues in that order.
Option Strict On
Imports CALNENIX.DataAccess
Namespace MarketingInfo
''' <summary>
'''  The app tier class for MarketingListMapMaster
''' </summary>
<Serializable()> _
Public Class MarketingListMapMaster
    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingListMapMaster
#Region "Constants"
    ''' <summary>
    ''' File-format codes: "f" marks a fixed-width file. The setters compare these codes after
    ''' lowercasing the incoming code.
    ''' </summary>
    Protected Const consFIXED = "f"
    Protected Const consDELIMITED = "d"
    ''' <summary>
    ''' List record type codes for individual, company or both. Code values are lowercased before
    ''' they are compared with these, so "I" also matches.
    ''' </summary>
    Protected Const consIndivdual As String = "i"
    Protected Const consCompany As String = "c"
    Protected Const consBoth As String = "b"
#End Region
    ''' <summary>
    ''' Cached schema-only prospect collection, built on first read of MarketingProspectSchema and
    ''' reused after that.
    ''' </summary>
    Private _MarketingProspects As CALNENIX.API.MarketingInfo.IMarketingProspects
#Region "New and Deserialization"
    ''' <summary>
    ''' deserialization constructor
    ''' </summary>
    Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal Context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(Info, Context)
    End Sub

    ''' <summary>
    ''' New object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' New object from collection
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
        ' Only the container constructor marks a new record active; the deserialization, row and
        ' schema constructors leave ActiveFlag as the base sets it.
        SetActiveFlagToTrue()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of MarketingListMapMaster using a collection and a data row
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
                   ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Initializes a new instance of MarketingListMapMaster using a Schema.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Runs after loading so the lock on AddressDuplicateCheckFlag matches the duplicate-check
        ' properties that were just read.
        SetReadOnlyForDuplicateCheck()
    End Sub
    Private Sub SetActiveFlagToTrue()
        ActiveFlag = True
    End Sub
    Private Sub SetReadOnlyForFileFormatCode(ByVal IsReadOnly As Boolean)
        ' Both delimiter settings are locked or unlocked together because they only matter for
        ' delimited files.
        Me.ReadOnly("DelimiterCode") = IsReadOnly
        Me.ReadOnly("EnclosedByCode") = IsReadOnly
    End Sub
    Private Sub SetReadOnlyForIndividual(ByVal IsReadOnly As Boolean)
        Me.ReadOnly("IndivCustomerClassCode") = IsReadOnly
        Me.ReadOnly("IndivCustomerClassCode") = IsReadOnly

        Me.ReadOnly("IndivCustomerStatusCode") = IsReadOnly
        Me.ReadOnly("IndivCustomerStatusCode") = IsReadOnly
    End Sub
    Private Sub SetReadOnlyForCompany(ByVal IsReadOnly As Boolean)
        Me.ReadOnly("CompCustomerClassCode") = IsReadOnly
        Me.ReadOnly("CompCustomerStatusCode") = IsReadOnly
    End Sub
    Private Sub SetReadOnlyForBoth(ByVal IsReadOnly As Boolean)
        ' The relationship fields apply only when the list holds both individuals and companies.
        Me.ReadOnly("RelationshipType") = IsReadOnly
        Me.ReadOnly("RelationshipCode") = IsReadOnly
        Me.ReadOnly("ReciprocalCode") = IsReadOnly
    End Sub
    Private Sub SetReadOnlyForDuplicateCheck()
        ' The flag is unlocked first, then locked again only when a duplicate check is incomplete.
        ' Example: customer property set, prospect property blank makes the Or true, so the flag
        ' is forced False and becomes read-only.
        Me.ReadOnly("AddressDuplicateCheckFlag") = False
        If ProspectDuplicateCheckAPIPropertyString = "" Or CustomerDuplicateCheckAPIPropertyString = "" Then
            ' Writes through MyBase so the value is stored directly on the base property.
            MyBase.AddressDuplicateCheckFlag = False
            Me.ReadOnly("AddressDuplicateCheckFlag") = True
        End If
    End Sub
    Private Sub SetRequiredForIndividual(ByVal IsRequired As Boolean)
        Me.Schema.Item("IndivCustomerClassCode").IsRequired = IsRequired
        Me.Schema.Item("IndivCustomerStatusCode").IsRequired = IsRequired
    End Sub
    Private Sub SetRequiredForCompany(ByVal IsRequired As Boolean)
        Me.Schema.Item("CompCustomerClassCode").IsRequired = IsRequired
        Me.Schema.Item("CompCustomerStatusCode").IsRequired = IsRequired
    End Sub
    Private Sub SetRequiredFields()
        ' Sets which class and status codes base validation will treat as required. "i" requires
        ' only individual codes, "c" only company codes, "b" both, and any other value (including
        ' blank) requires neither.
        Select Case ListRecordTypeCodeString.ToLower
            Case consIndivdual
                SetRequiredForIndividual(True)
                SetRequiredForCompany(False)
            Case consCompany
                SetRequiredForIndividual(False)
                SetRequiredForCompany(True)
            Case consBoth
                SetRequiredForIndividual(True)
                SetRequiredForCompany(True)
            Case Else
                SetRequiredForIndividual(False)
                SetRequiredForCompany(False)
        End Select
    End Sub
    Private Sub ValidateIfDetailExistForDuplicateCheck()
        ' The duplicate-check properties can only be resolved against detail mappings, so a list
        ' with no details may not keep them.
        If Details.Count = 0 Then
            If CustomerDuplicateCheckAPIPropertyString <> "" OrElse ProspectDuplicateCheckAPIPropertyString <> "" Then
                'Workaround for disabling the setter for CustomerDuplicateCheckAPIProperty
                CustomerDuplicateCheckAPIProperty.Code = ""
                ' Both codes are blanked even if only one was set, before the issue is recorded
                ' and the method returns.
                ProspectDuplicateCheckAPIProperty.Code = ""
                ValidationIssues.Add(New DuplicateCheckValidationInfo(Me))
                Exit Sub
            End If
        End If
        ' Reached when details exist or no duplicate check is set, so any issue added earlier for
        ' this object is withdrawn by its key.
        ValidationIssues.Remove(DuplicateCheckValidationInfo.GetKey(Me))
    End Sub
    Private Sub ValidateDelimiterCodeAndEnclosedByCode()
        ' The condition is true when the file is delimited (exact code "d") and the delimiter
        ' equals the enclosing character, for example both a double quote, which would make fields
        ' unparseable.
        ValidationIssues.Assert(FileFormatCodeString = "d" AndAlso DelimiterCodeString = EnclosedByCodeString, _
                                New DelimiterAndEncloserMustBeDifferentIssue(Me))
    End Sub
    Private Sub ValidateIfDetailContainsDuplicateCheckFields()
        Dim err As Boolean
        ' The customer property is not searched by its own name. GetAPIPropertyName translates it
        ' through the metadata to the prospect API property name that details use as their target.
        If CustomerDuplicateCheckAPIPropertyString <> "" Then
            Dim marketingListMapDetail = DirectCast(Details.FindObject("TargetAPIPropertyName", GetAPIPropertyName()), 
                MarketingListMapDetail)
            If marketingListMapDetail Is Nothing Then
                err = True
            End If
        End If
        ' err stays False when no customer property is chosen, so an unset duplicate check never
        ' reports a missing field.
        ValidationIssues.Assert(err, New DuplicateCheckCustomerFieldDoesNotExistInDetail(Me))

        ' Reset so the customer result does not carry over into the prospect check.
        err = False
        If ProspectDuplicateCheckAPIPropertyString <> "" Then
            ' Prospect properties are already prospect API names, so they are matched against
            ' TargetAPIPropertyName without translation.
            Dim marketingListMapDetail = DirectCast(Details.FindObject("TargetAPIPropertyName", ProspectDuplicateCheckAPIPropertyString), 
                    MarketingListMapDetail)
            If marketingListMapDetail Is Nothing Then
                err = True
            End If
        End If
        ValidationIssues.Assert(err, New DuplicateCheckProspectFieldDoesNotExistInDetail(Me))
    End Sub
    Private Function GetAPIPropertyName() As String
        Dim ds = GetListMasterDetail()
        Dim dv As New DataView(ds.Tables(0))
        ' Single quotes are doubled for the DataView filter syntax, so a value O'Name becomes
        ' 'O''Name'. The method then takes API_PROPERTY_NAME from the first matching metadata row.
        dv.RowFilter = "CUSTOMER_API_PROPERTY_NAME = '" & CustomerDuplicateCheckAPIPropertyString.Replace("'", "''") & "'"
        Return CStr(dv.Item(0)("API_PROPERTY_NAME"))
    End Function
    Private Sub ValidateIfDetailsHasMinimumMappings()
        ' Each condition is false when there are no details, so these mapping rules apply only
        ' once at least one mapping exists. Address1, AddressStatusCode and AddressTypeCode must
        ' each be a target.
        ValidationIssues.Assert((Details.Count > 0 AndAlso Details.FindObject("TargetAPIPropertyName", "Address1") Is Nothing), 
            New Address1MustExistInDetail(Me))
        ValidationIssues.Assert((Details.Count > 0 AndAlso Details.FindObject("TargetAPIPropertyName", "AddressStatusCode") Is Nothing), 
            New AddressStatusCodeMustExistInDetail(Me))
        ValidationIssues.Assert((Details.Count > 0 AndAlso Details.FindObject("TargetAPIPropertyName", "AddressTypeCode") Is Nothing),
            New AddressTypeCodeMustExistInDetail(Me))
        ' The name rule fails only if all four of FirstName, MiddleName, LastName and CompanyName
        ' are missing, so a company-only mapping passes.
        ValidationIssues.Assert((Details.Count > 0 AndAlso Details.FindObject("TargetAPIPropertyName", "FirstName") Is Nothing AndAlso
                                Details.FindObject("TargetAPIPropertyName", "MiddleName") Is Nothing AndAlso
                                Details.FindObject("TargetAPIPropertyName", "LastName") Is Nothing AndAlso
                                Details.FindObject("TargetAPIPropertyName", "CompanyName") Is Nothing),
                                    New AtleastOneNameComponentMustExistInDetail(Me))
    End Sub
    Public Overrides ReadOnly Property MarketingProspectSchema() As CALNENIX.API.MarketingInfo.IMarketingProspects
        Get
            If _MarketingProspects Is Nothing Then
                _MarketingProspects = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.MarketingInfo, "MarketingProspects"), 
                    CALNENIX.API.MarketingInfo.IMarketingProspects)
                ' The filter 1=2 matches no rows, so Fill builds the column schema without reading
                ' any prospect data.
                _MarketingProspects.Filter.Add(New CALNENIX.API.Core.FilterItem("1=2"))  'Create just the schema, no data
                _MarketingProspects.Fill()
            End If
            Return _MarketingProspects
        End Get
    End Property
    Public Overrides Property FileFormatCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.FileFormatCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.FileFormatCode = value
            ' Unlocked on every set so that changing away from fixed width makes the delimiter
            ' fields editable again.
            SetReadOnlyForFileFormatCode(False)
            If value.Code.ToLower = consFIXED Then
                ' Fixed-width files have no delimiter or encloser, so both are reset to the blank
                ' list entry and then locked.
                MyBase.DelimiterCode = MyBase.DelimiterCode.List(String.Empty).ToCodeObject
                MyBase.EnclosedByCode = MyBase.EnclosedByCode.List(String.Empty).ToCodeObject
                SetReadOnlyForFileFormatCode(True)
            End If

        End Set
    End Property
    Public Overrides Property ListRecordTypeCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ListRecordTypeCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            ' The base value is stored first so ListRecordTypeCodeString already reflects the new
            ' type while the dependent fields are adjusted.
            MyBase.ListRecordTypeCode = value  'calling the base's set for the ListRecordType property
            ' Every group is unlocked, then the cases below lock whatever does not apply to the
            ' new type.
            SetReadOnlyForIndividual(False)
            SetReadOnlyForBoth(False)
            SetReadOnlyForCompany(False)
            Select Case value.Code.ToLower
                Case consIndivdual
                    ' MyBase is used to clear the company and relationship codes because this
                    ' class's own setters would ignore the assignment for an individual list.
                    ' Individual status defaults to ACTIVE.
                    MyBase.CompCustomerClassCode = MyBase.CompCustomerClassCode.List(String.Empty).ToCodeObject
                    MyBase.CompCustomerStatusCode = MyBase.CompCustomerStatusCode.List(String.Empty).ToCodeObject
                    MyBase.RelationshipType = MyBase.RelationshipType.List(String.Empty).ToCodeObject
                    MyBase.RelationshipCode = MyBase.RelationshipCode.List(String.Empty).ToCodeObject
                    MyBase.ReciprocalCode = MyBase.ReciprocalCode.List(String.Empty).ToCodeObject
                    MyBase.IndivCustomerStatusCode = MyBase.IndivCustomerStatusCode.List("ACTIVE").ToCodeObject
                    SetReadOnlyForCompany(True)
                    SetReadOnlyForBoth(True)
                Case consCompany
                    ' The mirror of the individual case: individual and relationship codes are
                    ' cleared, and company status defaults to ACTIVE.
                    MyBase.IndivCustomerClassCode = MyBase.IndivCustomerClassCode.List(String.Empty).ToCodeObject
                    MyBase.IndivCustomerStatusCode = MyBase.IndivCustomerStatusCode.List(String.Empty).ToCodeObject
                    MyBase.RelationshipType = MyBase.RelationshipType.List(String.Empty).ToCodeObject
                    MyBase.RelationshipCode = MyBase.RelationshipCode.List(String.Empty).ToCodeObject
                    MyBase.ReciprocalCode = MyBase.ReciprocalCode.List(String.Empty).ToCodeObject
                    MyBase.CompCustomerStatusCode = MyBase.CompCustomerStatusCode.List("ACTIVE").ToCodeObject
                    SetReadOnlyForIndividual(True)
                    SetReadOnlyForBoth(True)
                Case consBoth
                    ' Both status codes default to ACTIVE. Nothing is cleared or locked, since
                    ' every group applies.
                    MyBase.IndivCustomerStatusCode = MyBase.IndivCustomerStatusCode.List("ACTIVE").ToCodeObject
                    MyBase.CompCustomerStatusCode = MyBase.CompCustomerStatusCode.List("ACTIVE").ToCodeObject
                Case Else
                    ' With an unknown or blank type every dependent group is locked, but existing
                    ' values are not cleared.
                    SetReadOnlyForIndividual(True)
                    SetReadOnlyForCompany(True)
                    SetReadOnlyForBoth(True)
            End Select
        End Set
    End Property
    Public Overrides Property CompCustomerClassCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.CompCustomerClassCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            ' The assignment is silently ignored unless the list holds companies. Example: with
            ' record type "i", setting a company class leaves the old value in place.
            If ListRecordTypeCodeString.ToLower = consCompany OrElse ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.CompCustomerClassCode = value
            End If
        End Set
    End Property
    Public Overrides Property CompCustomerStatusCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.CompCustomerStatusCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            If ListRecordTypeCodeString.ToLower = consCompany OrElse ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.CompCustomerStatusCode = value
            End If
        End Set
    End Property
    Public Overrides Property IndivCustomerClassCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.IndivCustomerClassCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            ' Individual codes are accepted only for individual or both lists; any other type
            ' drops the value without an error.
            If ListRecordTypeCodeString.ToLower = consIndivdual OrElse ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.IndivCustomerClassCode = value
            End If
        End Set
    End Property
    Public Overrides Property IndivCustomerStatusCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.IndivCustomerStatusCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            If ListRecordTypeCodeString.ToLower = consIndivdual OrElse ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.IndivCustomerStatusCode = value
            End If
        End Set
    End Property
    Public Overrides Property ReciprocalCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ReciprocalCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            ' The relationship setters accept values only when the list holds both record types.
            If ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.ReciprocalCode = value
            End If
        End Set
    End Property
    Public Overrides Property RelationshipCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.RelationshipCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            If ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.RelationshipCode = value
            End If
        End Set
    End Property
    Public Overrides Property RelationshipType() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.RelationshipType
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            If ListRecordTypeCodeString.ToLower = consBoth Then
                MyBase.RelationshipType = value
            End If
        End Set
    End Property
    Public Overrides Property CustomerDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.CustomerDuplicateCheckAPIProperty
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.CustomerDuplicateCheckAPIProperty = value
            ' A blank property clears the paired field; otherwise the field's description is
            ' copied from the chosen property.
            If CustomerDuplicateCheckAPIPropertyString = "" Then
                MyBase.CustomerDuplicateCheckField = MyBase.CustomerDuplicateCheckField.List(String.Empty).ToCodeObject

            Else
                MyBase.CustomerDuplicateCheckField.Description = CustomerDuplicateCheckAPIProperty.Description
            End If
            ' Re-evaluated after each change, so the address flag unlocks only once both
            ' duplicate-check properties are set.
            SetReadOnlyForDuplicateCheck()
        End Set
    End Property
    Public Overrides Property ProspectDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ProspectDuplicateCheckAPIProperty
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.ProspectDuplicateCheckAPIProperty = value
            If ProspectDuplicateCheckAPIPropertyString = "" Then
                MyBase.ProspectDuplicateCheckField = MyBase.ProspectDuplicateCheckField.List(String.Empty).ToCodeObject
            Else
                MyBase.ProspectDuplicateCheckField.Description = ProspectDuplicateCheckAPIProperty.Description
            End If
            SetReadOnlyForDuplicateCheck()
        End Set
    End Property
    ''' <summary>
    ''' Sets the default value for the object
    ''' </summary>
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        ' Blank default codes stop new records from starting with a class or status before a
        ' record type is chosen.
        CompCustomerClassCode.List.DefaultCode = ""
        CompCustomerStatusCode.List.DefaultCode = ""
        IndivCustomerClassCode.List.DefaultCode = ""
        IndivCustomerStatusCode.List.DefaultCode = ""
        AddressDuplicateCheckFlag = False
        ' Starts locked and False because neither duplicate-check property is set on a new record.
        Me.ReadOnly("AddressDuplicateCheckFlag") = True
        ' No record type is set yet, so the relationship fields start locked until "b" is chosen.
        SetReadOnlyForBoth(True)
    End Sub

    ''' <summary>
    ''' Validate the business object and raise appropriate warning and/or error messages
    ''' to the GUI form.
    ''' </summary>
    Public Overrides Sub Validate()
        ' Required flags depend on the current record type and must be set before base validation
        ' reads them.
        SetRequiredFields()
        MyBase.Validate()
        ' The custom checks run after the base ones; the duplicate-check rules come before the
        ' minimum-mapping rules.
        ValidateDelimiterCodeAndEnclosedByCode()
        ValidateIfDetailExistForDuplicateCheck()
        ValidateIfDetailContainsDuplicateCheckFields()
        ValidateIfDetailsHasMinimumMappings()
    End Sub
    ''' <summary>
    ''' Override to add columns to the base dataset prior to filling from the database.
    ''' </summary>
    Public Overrides Sub PopulateTable()
        AddColumnsFromAppMetaViewColumn()
    End Sub
    Private Sub AddColumnsFromAppMetaViewColumn()
        ' Existing mappings are kept as they are; metadata rows are only added to an empty detail
        ' list.
        If Details.Count > 0 Then Exit Sub
        Dim ds = GetListMasterDetail()
        ' Details are generated only when the query returns exactly one table with at least one
        ' row.
        If ds IsNot Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim marketingListMapDetail As CALNENIX.API.MarketingInfo.IMarketingListMapDetail
            For iCount = 0 To ds.Tables(0).Rows.Count - 1
                ' One detail per metadata row, in display order. Each detail takes its target from
                ' API_PROPERTY_NAME and copies this header's list source and category.
                marketingListMapDetail = Details.AddNew
                marketingListMapDetail.TargetAPIPropertyName = marketingListMapDetail.TargetAPIPropertyName.List(ds.Tables(0).Rows(iCount)("API_PROPERTY_NAME").ToString).ToCodeObject
                marketingListMapDetail.ListSourceCode = ListSourceCode
                marketingListMapDetail.ListCategory = ListCategory
            Next
        End If
        ' The metadata is only needed while the details are being built.
        If ds IsNot Nothing Then ds.Dispose()
        ds = Nothing
    End Sub
    Public Function GetListMasterDetail() As DataSet
        Dim strSql As New Text.StringBuilder
        Dim dsTemp As DataSet = Nothing
        ' Any query failure is passed on to the caller.
        ' AddColumnsFromAppMetaViewColumn checks for Nothing before use.
        Try
            strSql = New Text.StringBuilder
            strSql = New Text.StringBuilder
            ' Reads the column metadata rows for application MKT001 and view MKT_PROSPECT_LOAD_VW,
            ' ordered by display_order. These rows feed both detail generation and the
            ' customer-to-prospect name lookup.
            strSql.Append("select  *  ")
            strSql.Append("from APP_META_VIEW_COLUMN ")
            strSql.Append(" where ")
            strSql.Append(" APPLICATION like 'MKT001'")
            strSql.Append(" AND view_name = 'MKT_PROSPECT_LOAD_VW'")
            strSql.Append(" order by display_order ")
            Dim pSelectRequest As SimpleRequest = New SimpleRequest("APP_META_VIEW_COLUMN", strSql.ToString, Nothing)
            dsTemp = ReturnDataTableQuery(pSelectRequest)
        Catch ex As Exception
            Throw
        End Try
        Try
            Return dsTemp
        Catch ex As Exception
            Throw ex
        Finally
            ' This Finally block runs when the Return statement executes, so its disposal applies
            ' to the DataSet being returned.
            If dsTemp IsNot Nothing Then
                dsTemp.Dispose()
                dsTemp = Nothing
                strSql = Nothing
            End If

        End Try

    End Function
    Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
        Dim dsTemp As DataSet
        Dim loRequestSet As CALNENIX.DataAccess.RequestSet = Nothing
        Try
            loRequestSet = New DataAccess.RequestSet
            ' The request is sent through the application's shared data access, and the unpacked
            ' result becomes the DataSet.
            Dim oResultSet As CALNENIX.Interfaces.IResultSet = [Global].App.GetData(pSelectRequest)
            dsTemp = oResultSet.Unpack()
        Catch ex As Exception
            ' Any failure from the data call or Unpack goes to the caller, so GetListMasterDetail
            ' never gets a partial result.
            Throw ex
        Finally
            If loRequestSet IsNot Nothing Then
                loRequestSet.Clear()
                loRequestSet = Nothing
            End If
        End Try
        Return dsTemp
    End Function
End Class
End Namespace
