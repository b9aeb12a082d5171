' Controls how a sales territory mapping record is edited: which address level or customer
' attribute it maps to, and which values may change. Three MapTo flags switch whole groups of
' fields on or off. AddressLevelMappingCode decides which address fields the setters accept and
' which ones the Required helpers demand. Every setter first checks whether the record may still
' change, using IsMapToFlagChangeValid or IsAddressMappingChangeValid. For records that are not
' new, these checks block edits and raise a PropertyChangeInvalidIssue once customer sales
' assignments or order references exist. BuildRow sets defaults for new rows, OnFillComplete
' applies the same Required and ReadOnly rules to loaded rows, and Validate checks the postal code
' range.
Imports CALNENIX.Common
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.ProductInfo

Namespace SalesForceAutomationInfo

  <Serializable()>
  Public Class SalesForceAutomationSalesTerritoryMapping
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryMapping

#Region "Constructor region"

#Region "Deserialize region"

    ''' <summary>
    ''' Constructor used only for deserialization.
    ''' </summary>
    ''' <param name="info">SerializationInfo instance that contains the serialized object's data.</param>
    ''' <param name="context">StreamingContext instance that contains the serialization context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region 'Deserialize region

#Region "Public constructor region"

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)

      MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, _
                   ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)

      MyBase.New(Schema)

    End Sub

#End Region 'Public constructor region

#End Region 'Constructor region

#Region "Custom fields region"

#Region "MappingStatusCode field region"

    ''' <summary>
    ''' Each assignment, even one that repeats the same code, stamps MappingStatusDate with the date
    ''' part of the server time.
    ''' </summary>
    Public Overrides Property MappingStatusCode() As Core.ICode
      Get
        Return MyBase.MappingStatusCode
      End Get
      Set(value As Core.ICode)
        MyBase.MappingStatusCode = value

        MappingStatusDate = App.ServerDateTime.Date

      End Set
    End Property

#End Region 'MappingStatusCode field region

#Region "MapToAddressFlag field region"

    Public Overrides Property MapToAddressFlag() As Boolean
      Get
        Return MyBase.MapToAddressFlag
      End Get
      Set(value As Boolean)

        ' When the change is rejected, the flag and its dependent field states stay as they were,
        ' and only the issue raised by the check records the attempt.
        If IsMapToFlagChangeValid("MapToAddressFlag", True) Then

          MyBase.MapToAddressFlag = value

          ' The stored value is read back, not the incoming value, so the branch follows whatever
          ' the base setter kept.
          If MapToAddressFlag = False Then

            'Set required properties
            AddressLevelMappingCode = AddressLevelMappingCode.List("").ToCodeObject

            Required("AddressLevelMappingCode") = False
            [ReadOnly]("AddressLevelMappingCode") = True

          Else
            Required("AddressLevelMappingCode") = True
            [ReadOnly]("AddressLevelMappingCode") = False

          End If

        End If

      End Set
    End Property

#End Region 'MapToAddressFlag field region

#Region "MapToCustomerClassFlag field region"

    Public Overrides Property MapToCustomerClassFlag() As Boolean
      Get
        Return MyBase.MapToCustomerClassFlag
      End Get
      Set(value As Boolean)

        If IsMapToFlagChangeValid("MapToCustomerClassFlag", True) Then

          MyBase.MapToCustomerClassFlag = value

          If MapToCustomerClassFlag = False Then

            'Set required properties
            MyBase.CustomerClassCode = CustomerClassCode.List("").ToCodeObject

            Required("CustomerClassCode") = False
            [ReadOnly]("CustomerClassCode") = True

          Else
            Required("CustomerClassCode") = True
            [ReadOnly]("CustomerClassCode") = False

          End If

        End If

      End Set
    End Property

#End Region 'MapToCustomerClassFlag field region

#Region "MapToCustomerDemographicFlag field region"

    Public Overrides Property MapToCustomerDemographicFlag() As Boolean
      Get
        Return MyBase.MapToCustomerDemographicFlag
      End Get
      Set(value As Boolean)

        If IsMapToFlagChangeValid("MapToCustomerDemographicFlag", True) Then

          MyBase.MapToCustomerDemographicFlag = value

          If MapToCustomerDemographicFlag = False Then

            'Set required properties
            MyBase.CustomerDemographicCode = CustomerDemographicCode.List("").ToCodeObject
            MyBase.CustomerDemographicSubcode = CustomerDemographicSubcode.List("").ToCodeObject

            Required("CustomerDemographicCode") = False
            [ReadOnly]("CustomerDemographicCode") = True

            Required("CustomerDemographicSubcode") = False
            [ReadOnly]("CustomerDemographicSubcode") = True

          Else
            Required("CustomerDemographicCode") = True
            [ReadOnly]("CustomerDemographicCode") = False

            Required("CustomerDemographicSubcode") = True
            [ReadOnly]("CustomerDemographicSubcode") = False

          End If

        End If

      End Set
    End Property

#End Region 'MapToCustomerDemographicFlag field region

#Region "AddressLevelMappingCode field region"

    Public Overrides Property AddressLevelMappingCode As Core.ICode
      Get
        Return MyBase.AddressLevelMappingCode
      End Get
      Set(value As Core.ICode)

        ' New records skip the check. Existing records first clear any earlier
        ' PropertyChangeInvalidIssue, then reject the change while customer sales assignments
        ' exist, keeping the old level.
        If Me.ObjectState <> Enumerations.BusinessObjectState.New Then

          PropertyChangeInvalidIssue.Assert(False, Me, "")

          If (CustomerSalesAssignments.Count > 0) Then
            PropertyChangeInvalidIssue.Assert(True, Me, "AddressLevelMappingCode cannot be updated. Customer sales assignments exist for the mapping id of this record.")
            Return

          End If
        End If

        MyBase.AddressLevelMappingCode = value

        ' The level string read after the assignment drives the dependent work: CountryCode is
        ' preset, the lower address fields are cleared only when the level is now empty, and the
        ' Required flags are recomputed.
        Call SetAddressLevelMappingCodeRelatedValues(AddressLevelMappingCodeString)

      End Set
    End Property

#End Region 'AddressLevelMappingCode field region

#Region "ContinentCode field region"

    Public Overrides Property ContinentCode() As String
      Get
        Return MyBase.ContinentCode
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("ContinentCode") Then

          ' A continent is only stored at the CONTINENT level. For any other level the assignment
          ' is silently ignored.
          If Utilities.StringsEqual(Me.AddressLevelMappingCodeString, "CONTINENT") Then

            MyBase.ContinentCode = value

          End If
        End If

      End Set
    End Property

#End Region 'ContinentCode field region

#Region "CountryCode field region"

    Public Overrides Property CountryCode() As String
      Get
        Return MyBase.CountryCode
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("CountryCode") Then

          ' Every level that needs a country is listed here. CONTINENT, the census levels and the
          ' district levels are not listed; those district and census levels get CountryCode
          ' preset through MyBase in SetAddressLevelMappingCodeRelatedValues instead.
          If Utilities.StringInArr(AddressLevelMappingCodeString, "COUNTRY", _
                                                             "MAIN_CITY", _
                                                             "CITY", _
                                                             "STATE", _
                                                             "COUNTY", _
                                                             "POSTAL_CODE_RANGE") Then

            MyBase.CountryCode = value

            ' StateCode requirement is recomputed here because IsStateCodeUpdateable looks up the
            ' new CountryCode in the country cache. For example, at level CITY, a country whose
            ' ValidateStateFlag is true makes StateCode required, and one whose flag is false does
            ' not.
            Required("StateCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                     IsStateCodeUpdateable())

          End If
        End If

      End Set
    End Property

#End Region 'CountryCode field region

#Region "CensusRegionCode field region"

    Public Overrides Property CensusRegionCode() As Core.ICode
      Get
        Return MyBase.CensusRegionCode
      End Get
      Set(value As Core.ICode)

        If Me.IsAddressMappingChangeValid("CensusRegionCode") Then

          If Utilities.StringInArr(Me.AddressLevelMappingCodeString, "CENSUS_REGION", "CENSUS_DIVISION") Then

            MyBase.CensusRegionCode = value

            ' Changing the region resets the division through its own setter, which only keeps a
            ' value at the CENSUS_DIVISION level when a region is present.
            Me.CensusDivisionCode = Me.CensusDivisionCode.List("").ToCodeObject

          End If
        End If

      End Set
    End Property

#End Region 'CensusRegionCode field region

#Region "CensusDivisionCode field region"

    Public Overrides Property CensusDivisionCode As Core.ICode
      Get
        Return MyBase.CensusDivisionCode
      End Get

      Set(value As Core.ICode)

        'CensusRegionCode is always required when creating a CensusDivisionCode.
        'CensusRegionCode should be checked so there is no confusion as to which CensusDivisionCode codes are available.
        If IsMapToFlagChangeValid("CensusDivisionCode", False) AndAlso _
          Utilities.StringsEqual(AddressLevelMappingCodeString, "CENSUS_DIVISION") AndAlso _
          CensusRegionCodeString.Length > 0 Then

          MyBase.CensusDivisionCode = value

        End If
      End Set
    End Property

#End Region 'CensusDivisionCode field region

#Region "StateCode field region"

    Public Overrides Property StateCode() As String
      Get
        Return MyBase.StateCode
      End Get

      Set(value As String)

        ' IsStateCodeUpdateable is evaluated first, so a level without a state never reaches the
        ' change check and never raises its issue.
        If IsStateCodeUpdateable() AndAlso IsAddressMappingChangeValid("StateCode") Then

          MyBase.StateCode = value

          ' Passing an empty level with the STATE source clears only the fields below state (city,
          ' main city, county and districts) and leaves continent, country, postal and census
          ' values alone.
          ResetAddressFields("", "STATE")
        End If
      End Set
    End Property

#End Region 'StateCode field region

#Region "MainCity field region"

    Public Overrides Property MainCity() As String
      Get
        Return MyBase.MainCity
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("MainCity") AndAlso _
            Utilities.StringsEqual(AddressLevelMappingCodeString, "MAIN_CITY") Then

          ' The city is accepted only when the presence of a state matches what the country
          ' requires. For example, with a country whose ValidateStateFlag is false, a non-empty
          ' StateCode leaves the MainCity assignment ignored. With no country at all, the flag
          ' reads false, so an empty StateCode is enough.
          If (StateCode.Length > 0 AndAlso IsValidateStateFlag) OrElse _
              (StateCode.Length = 0 AndAlso Not IsValidateStateFlag) Then

            MyBase.MainCity = value

          End If

        End If

      End Set
    End Property

#End Region 'MainCity field region

#Region "City field region"

    Public Overrides Property City As String
      Get
        Return MyBase.City
      End Get

      Set(value As String)

        ' City uses IsMapToFlagChangeValid with the customer check off, so for an existing record
        ' it is blocked by order references rather than by customer sales assignments.
        If IsMapToFlagChangeValid("City", False) AndAlso _
            Utilities.StringsEqual(AddressLevelMappingCodeString, "CITY") Then

          ' A country is always needed. A state is also needed only when that country validates
          ' states.
          If (CountryCode.Length > 0 AndAlso StateCode.Length > 0 AndAlso IsValidateStateFlag) OrElse _
              (CountryCode.Length > 0 AndAlso Not IsValidateStateFlag) Then

            MyBase.City = value

          End If

        End If

      End Set
    End Property

#End Region 'City field region

#Region "County field region"

    Public Overrides Property County As String
      Get
        Return MyBase.County
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("County") Then

          ' County is accepted both at the COUNTY level and at the SCHOOL_DISTRICT level, which
          ' needs a county as well, and in both cases only after country and state are set.
          If Utilities.StringInArr(AddressLevelMappingCodeString, "COUNTY", "SCHOOL_DISTRICT") AndAlso _
            CountryCode.Length > 0 AndAlso StateCode.Length > 0 Then

            MyBase.County = value

          End If
        End If

      End Set
    End Property

#End Region 'County field region

#Region "CongressionalDistrict field region"

    Public Overrides Property CongressionalDistrict As String
      Get
        Return MyBase.CongressionalDistrict
      End Get
      Set(value As String)

        ' The district setters share one pattern: they pass the change check, match exactly one
        ' level and need their parent fields. Congressional, assembly and ward districts need a
        ' state. School district needs country and state. Commission district needs neither.
        If Me.IsAddressMappingChangeValid("CongressionalDistrict") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "CONGRESSIONAL_DISTRICT") AndAlso _
           StateCode.Length > 0 Then

          MyBase.CongressionalDistrict = value

        End If

      End Set
    End Property

#End Region 'CongressionalDistrict field region

#Region "SchoolDistrict field region"

    Public Overrides Property SchoolDistrict As String
      Get
        Return MyBase.SchoolDistrict
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("SchoolDistrict") AndAlso _
            Utilities.StringsEqual(AddressLevelMappingCodeString, "SCHOOL_DISTRICT") AndAlso _
            CountryCode.Length > 0 AndAlso StateCode.Length > 0 Then

          MyBase.SchoolDistrict = value

        End If

      End Set
    End Property

#End Region 'SchoolDistrict field region

#Region "AssemblyDistrict field region"

    Public Overrides Property AssemblyDistrict() As String
      Get
        Return MyBase.AssemblyDistrict
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("AssemblyDistrict") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "ASSEMBLY_DISTRICT") AndAlso _
           StateCode.Length > 0 Then

          MyBase.AssemblyDistrict = value

        End If

      End Set
    End Property

#End Region 'AssemblyDistrict field region

#Region "CommissionDistrict field region"

    Public Overrides Property CommissionDistrict() As String
      Get
        Return MyBase.CommissionDistrict
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("CommissionDistrict") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "COMMISSION_DISTRICT") Then

          MyBase.CommissionDistrict = value

        End If

      End Set
    End Property

#End Region 'CommissionDistrict field region

#Region "WardDistrict field region"

    Public Overrides Property WardDistrict() As String
      Get
        Return MyBase.WardDistrict
      End Get
      Set(value As String)

        If Me.IsAddressMappingChangeValid("WardDistrict") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "WARD_DISTRICT") AndAlso _
           StateCode.Length > 0 Then

          MyBase.WardDistrict = value

        End If

      End Set
    End Property

#End Region 'WardDistrict field region

#Region "BeginPostalCode field region"

    Public Overrides Property BeginPostalCode() As String
      Get
        Return MyBase.BeginPostalCode
      End Get
      Set(value As String)

        ' Both ends of the range are only stored at the POSTAL_CODE_RANGE level with a country
        ' present. Their order is checked in Validate, not here.
        If Me.IsAddressMappingChangeValid("BeginPostalCode") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "POSTAL_CODE_RANGE") AndAlso _
           CountryCode.Length > 0 Then

          MyBase.BeginPostalCode = value

        End If

      End Set
    End Property

#End Region 'BeginPostalCode field region

#Region "EndPostalCode field region"

    Public Overrides Property EndPostalCode() As String
      Get
        Return MyBase.EndPostalCode
      End Get
      Set(value As String)

        If IsAddressMappingChangeValid("EndPostalCode") AndAlso _
           Utilities.StringsEqual(AddressLevelMappingCodeString, "POSTAL_CODE_RANGE") AndAlso _
           CountryCode.Length > 0 Then

          MyBase.EndPostalCode = value

        End If

      End Set
    End Property

#End Region 'EndPostalCode field region

#Region "CustomerClassCode field region"

    Public Overrides Property CustomerClassCode() As Core.ICode
      Get
        Return MyBase.CustomerClassCode
      End Get
      Set(value As Core.ICode)

        ' Customer class values are checked with the address change rule, so assignments are
        ' blocked once customer sales assignments exist, and are dropped while
        ' MapToCustomerClassFlag is off.
        If Me.IsAddressMappingChangeValid("CustomerClassCode") AndAlso _
          MapToCustomerClassFlag Then

          MyBase.CustomerClassCode = value

        End If

      End Set
    End Property

#End Region 'CustomerClassCode field region

#Region "CustomerDemographicCode field region"

    Public Overrides Property CustomerDemographicCode() As Core.ICode
      Get
        Return MyBase.CustomerDemographicCode
      End Get
      Set(value As Core.ICode)

        If Me.IsAddressMappingChangeValid("CustomerDemographicCode") AndAlso _
            MapToCustomerDemographicFlag Then

          MyBase.CustomerDemographicCode = value

        End If

      End Set
    End Property

#End Region 'CustomerDemographicCode field region

#Region "CustomerDemographicSubcode field region"

    Public Overrides Property CustomerDemographicSubcode() As Core.ICode
      Get
        Return MyBase.CustomerDemographicSubcode
      End Get
      Set(value As Core.ICode)

        ' A subcode is only accepted after a demographic code has been set.
        If Me.IsAddressMappingChangeValid("CustomerDemographicSubcode") AndAlso _
            MapToCustomerDemographicFlag AndAlso _
            CustomerDemographicCodeString.Length > 0 Then

          MyBase.CustomerDemographicSubcode = value

        End If

      End Set
    End Property

#End Region 'CustomerDemographicSubcode field region

#End Region 'Custom fields region

#Region "BuildRow region"

    Protected Overrides Sub BuildRow()

      Call MyBase.BuildRow()

      ' Defaults are copied only when the parent is a sales territory. A mapping built under any
      ' other parent, or with no parent, keeps the base row values and field states.
      If Me.ParentObject IsNot Nothing _
          AndAlso TypeOf Me.ParentObject Is API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Then

        Dim objSalesTerritory As API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory = _
            DirectCast(Me.ParentObject, API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)

        OrganizationId = objSalesTerritory.OrganizationId
        OrganizationUnitId = objSalesTerritory.OrganizationUnitId

        ' The territory key is copied only from a SALES territory whose status is ACTIVE.
        ' Otherwise SalesTerritory stays as the base row left it.
        If Utilities.StringsEqual(objSalesTerritory.SalesTerritoryTypeCodeString, _
          "SALES") AndAlso _
         Utilities.StringsEqual(objSalesTerritory.SalesTerritoryStatusCodeString, _
                                "ACTIVE") Then

          SalesTerritory = objSalesTerritory.SalesTerritory

        End If

        objSalesTerritory = Nothing

        ' These defaults match the flags' schema defaults: address on, customer class and
        ' demographic off. The MapTo setters and OnFillComplete change them later.
        Required("AddressLevelMappingCode") = True

        [ReadOnly]("CustomerClassCode") = True

        [ReadOnly]("CustomerDemographicCode") = True
        [ReadOnly]("CustomerDemographicSubcode") = True


      End If

    End Sub

#End Region 'BuildRow region

#Region "OnFillComplete region"

    ''' <summary>
    ''' Loaded rows get no help from the setters, so their Required and ReadOnly states are rebuilt
    ''' here from the stored flags. Each flag's branches match what its setter does.
    ''' </summary>
    Public Overrides Sub OnFillComplete()

      MyBase.OnFillComplete()

      '***Set required values***

      'Map to address flag required values
      If Me.MapToAddressFlag Then

        Required("AddressLevelMappingCode") = True
        [ReadOnly]("AddressLevelMappingCode") = False

      Else

        Required("AddressLevelMappingCode") = False
        [ReadOnly]("AddressLevelMappingCode") = True

      End If

      'Map to customer class flag required values
      If Me.MapToCustomerClassFlag Then

        Required("CustomerClassCode") = True
        [ReadOnly]("CustomerClassCode") = False

      Else
        Required("CustomerClassCode") = False
        [ReadOnly]("CustomerClassCode") = True

      End If

      'Map to customer demographic flag required values
      If Me.MapToCustomerDemographicFlag Then

        Required("CustomerDemographicCode") = True
        [ReadOnly]("CustomerDemographicCode") = False

        Required("CustomerDemographicSubcode") = True
        [ReadOnly]("CustomerDemographicSubcode") = False

      Else

        Required("CustomerDemographicCode") = False
        [ReadOnly]("CustomerDemographicCode") = True

        Required("CustomerDemographicSubcode") = False
        [ReadOnly]("CustomerDemographicSubcode") = True

      End If

      ' This runs last so the address field requirements follow the loaded
      ' AddressLevelMappingCode.
      SetAddressLevelMappingCodeRequiredFields()

    End Sub

#End Region 'OnFillComplete

#Region "Validate region"

    ''' <summary>
    ''' The earlier InvalidPostalCodeIssue is removed by key before rechecking, so an issue from a
    ''' previous validation does not remain after the range has been corrected.
    ''' </summary>
    Public Overrides Sub Validate()

      Dim strKey As String = String.Empty

      'Build key and remove any prior InvalidPostalCodeIssue.
      strKey = InvalidPostalCodeIssue.GetKey(Me)

      If ValidationIssues.Contains(strKey) Then
        ValidationIssues.Remove(strKey)
      End If

      'If both postal codes are populated, EndPostalCode must be > BeginPostalCode
      If BeginPostalCode.Length > 0 AndAlso EndPostalCode.Length > 0 Then

        ' The codes are compared as strings, not as numbers. For example, begin "10000" and end
        ' "09999" produce the issue, and equal values are rejected too.
        If EndPostalCode <= BeginPostalCode Then
          Me.ValidationIssues.Add(New InvalidPostalCodeIssue(Me, "EndPostalCode must be greater than the BeginPostalCode"))
        End If
      End If

      Call MyBase.Validate()

    End Sub
#End Region 'Validate region

#Region "Private method region"

#Region "IsMapToFlagChangeValid method region"

    ''' <summary>
    ''' Returns True for new records without side effects. For other records it clears the earlier
    ''' PropertyChangeInvalidIssue and then asserts at most one new issue: customer assignments are
    ''' checked first, when asked for, and order references only if that check passed.
    ''' </summary>
    Private Function IsMapToFlagChangeValid(strMapFlag As String, boolCheckCustomer As Boolean) As Boolean

      Dim boolIsValid As Boolean = True

      If Me.ObjectState <> Enumerations.BusinessObjectState.New Then

        PropertyChangeInvalidIssue.Assert(False, Me, "")

        'MapToAddressFlag should not be updateable if existing customers are assigned to the sales territory 
        If boolCheckCustomer AndAlso (CustomerSalesAssignments.Count > 0) Then
          PropertyChangeInvalidIssue.Assert(True, Me, strMapFlag & " cannot be updated. Customer sales assignments exist for the sales territory for this mapping record.")
          boolIsValid = False

        End If

        If boolIsValid Then

          ' Any one of the three order references blocks the change. The customer check is not
          ' consulted again here, so a change can pass it and still fail here.
          If OrderMasterBillSalesTerritory IsNot Nothing OrElse _
            OrderMasterShipSalesTerritory IsNot Nothing OrElse _
            OrderDetailShipSalesTerritory IsNot Nothing Then

            PropertyChangeInvalidIssue.Assert(True, Me, strMapFlag & " cannot be updated. Sales territory is being used in an order")
            boolIsValid = False

          End If
        End If
      End If

      Return boolIsValid

    End Function

#End Region 'IsMapToFlagChangeValid method region

#Region "IsAddressMappingChangeValid method region"

    ''' <summary>
    ''' Unlike IsMapToFlagChangeValid, this check ignores order references and always applies the
    ''' customer assignment rule. For example, an existing record with no customer sales assignments
    ''' passes even when it is used in an order.
    ''' </summary>
    Private Function IsAddressMappingChangeValid(strAddressMapping As String) As Boolean

      Dim boolIsValid As Boolean = True

      If Me.ObjectState <> Enumerations.BusinessObjectState.New Then

        PropertyChangeInvalidIssue.Assert(False, Me, "")

        'Mapping codes should not be updateable if existing customers are assigned to the sales territory.
        If (CustomerSalesAssignments.Count > 0) Then
          PropertyChangeInvalidIssue.Assert(True, Me, strAddressMapping & " cannot be updated. Customer sales assignments exist for the sales territory for this mapping record.")
          boolIsValid = False

        End If
      End If

      Return boolIsValid

    End Function

#End Region 'IsAddressMappingChangeValid method region

#Region "SetAddressLevelMappingCodeRelatedValues method region"

    ''' <summary>
    ''' Called from the AddressLevelMappingCode setter with the new level. The steps run in order:
    ''' preset or clear the country, reset fields when the level is empty, then recompute
    ''' requirements.
    ''' </summary>
    Private Sub SetAddressLevelMappingCodeRelatedValues(ByVal strValue As String)

      'Set CountryCode to USA when the following AddressLevelMappingCode's are used as the CountryCode values are unnecessary.
      If Utilities.StringInArr(strValue, _
                          "CENSUS_REGION", _
                          "CENSUS_DIVISION", _
                          "ASSEMBLY_DISTRICT", _
                          "SCHOOL_DISTRICT", _
                          "CONGRESSIONAL_DISTRICT", _
                          "WARD_DISTRICT", _
                          "COMMISSION_DISTRICT") Then

        ' MyBase is used because the overriding CountryCode setter does not accept these levels.
        ' For example, switching to WARD_DISTRICT stores "USA", then WardDistrict and StateCode
        ' become required.
        MyBase.CountryCode = "USA"

      Else

        MyBase.CountryCode = String.Empty

      End If

      ' With a non-empty level nothing is reset here. Fields left from the old level stay until
      ' their own setters or a cleared level reset them.
      Call ResetAddressFields(strValue)

      SetAddressLevelMappingCodeRequiredFields()

    End Sub
#End Region 'SetAddressLevelMappingCodeRelatedValues method region

#Region "ResetAddressFields region"

    ''' <summary>
    ''' Resets the values of specific address fields on the object.
    ''' </summary>
    ''' <param name="strValue">
    ''' AddressLevelMappingCode value. The address fields are only reset when this value is empty.
    ''' </param>
    ''' <param name="strSource">
    ''' Source of the call. When a source is given, the continent, country, state, postal code
    ''' and census fields keep their values.
    ''' </param>
    Private Sub ResetAddressFields(ByVal strValue As String, Optional ByVal strSource As String = "")

      'The address fields are only reset when no AddressLevelMappingCode value is passed in.
      If strValue.Length = 0 Then

        'The higher level address fields are only reset when no source is given.
        If strSource.Length = 0 Then

          ' These resets go through the overriding setters, so each one takes effect only where
          ' that setter's checks pass for the current level and parent fields.
          ContinentCode = String.Empty

          CountryCode = String.Empty

          StateCode = String.Empty

          BeginPostalCode = String.Empty

          CensusRegionCode = CensusRegionCode.List("").ToCodeObject
          CensusDivisionCode = CensusDivisionCode.List("").ToCodeObject

        End If

        City = String.Empty

        MainCity = String.Empty

        County = String.Empty

        AssemblyDistrict = String.Empty

        CommissionDistrict = String.Empty

        CongressionalDistrict = String.Empty

        SchoolDistrict = String.Empty

        WardDistrict = String.Empty

      End If

    End Sub

#End Region 'ResetAddressFields region

#Region "SetAddressLevelMappingCodeValues region"

    ''' <summary>
    ''' With an empty level every field below is left not required. For example, POSTAL_CODE_RANGE
    ''' requires CountryCode, BeginPostalCode and EndPostalCode, and CONTINENT requires only
    ''' ContinentCode.
    ''' </summary>
    Private Sub SetAddressLevelMappingCodeRequiredFields()

      Required("ContinentCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                   Utilities.StringsEqual(AddressLevelMappingCodeString, "CONTINENT"))

      ' Every non-empty level except CONTINENT requires a country, including the census and
      ' district levels whose country is preset.
      Required("CountryCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                 (Not Utilities.StringsEqual(AddressLevelMappingCodeString, "CONTINENT")))

      Required("CensusRegionCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                               Utilities.StringInArr(AddressLevelMappingCodeString, _
                                                "CENSUS_REGION", "CENSUS_DIVISION"))

      Required("CensusDivisionCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                         Utilities.StringsEqual(AddressLevelMappingCodeString, "CENSUS_DIVISION"))

      Required("StateCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                               IsStateCodeUpdateable())

      Required("MainCity") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                              Utilities.StringsEqual(AddressLevelMappingCodeString, "MAIN_CITY"))

      Required("City") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                          Utilities.StringsEqual(AddressLevelMappingCodeString, "CITY"))

      Required("County") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                            Utilities.StringInArr(AddressLevelMappingCodeString, _
                                                  "COUNTY", "SCHOOL_DISTRICT"))

      Required("CongressionalDistrict") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                    Utilities.StringsEqual(AddressLevelMappingCodeString, "CONGRESSIONAL_DISTRICT"))

      Required("SchoolDistrict") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                    Utilities.StringsEqual(AddressLevelMappingCodeString, "SCHOOL_DISTRICT"))

      Required("AssemblyDistrict") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                    Utilities.StringsEqual(AddressLevelMappingCodeString, "ASSEMBLY_DISTRICT"))

      Required("CommissionDistrict") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                        Utilities.StringsEqual(AddressLevelMappingCodeString, "COMMISSION_DISTRICT"))

      Required("WardDistrict") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                  Utilities.StringsEqual(AddressLevelMappingCodeString, "WARD_DISTRICT"))

      Required("BeginPostalCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                     Utilities.StringsEqual(AddressLevelMappingCodeString, "POSTAL_CODE_RANGE"))

      Required("EndPostalCode") = (AddressLevelMappingCodeString.Length > 0 AndAlso _
                                   Utilities.StringsEqual(AddressLevelMappingCodeString, "POSTAL_CODE_RANGE"))

    End Sub

#End Region 'SetAddressLevelMappingCodeValues region

#Region "IsStateCodeUpdateable region"

    ''' <summary>
    ''' StateCode applies always for the state and district levels, and for MAIN_CITY, CITY and
    ''' COUNTY only when the country validates states. For example, COUNTY with a country whose
    ''' ValidateStateFlag is false returns False.
    ''' </summary>
    Private Function IsStateCodeUpdateable() As Boolean

      Dim boolIsStateCodeUpdateable As Boolean = False

      'StateCode is always updateable for the following AddressLevelMappingCode values
      If Utilities.StringInArr(AddressLevelMappingCodeString, _
                          "STATE", _
                          "COMMISSION_DISTRICT", _
                          "ASSEMBLY_DISTRICT", _
                          "SCHOOL_DISTRICT", _
                          "CONGRESSIONAL_DISTRICT", _
                          "WARD_DISTRICT") Then

        boolIsStateCodeUpdateable = True

      End If

      'If StateCode is not yet updateable, check if the following AddressLevelMappingCode values
      ' require ValidateStateFlag.
      If boolIsStateCodeUpdateable = False Then

        If Utilities.StringInArr(AddressLevelMappingCodeString, "MAIN_CITY", "CITY", "COUNTY") Then
          If IsValidateStateFlag() Then
            boolIsStateCodeUpdateable = True
          End If
        End If

      End If

      Return boolIsStateCodeUpdateable

    End Function

#End Region 'IsStateCodeUpdateable region

#Region "IsValidateStateFlag region"

    ''' <summary>
    ''' Returns False when CountryCode is empty or not found in the cached application countries.
    ''' Otherwise it returns that country's ValidateStateFlag.
    ''' </summary>
    Private Function IsValidateStateFlag() As Boolean

      Dim boolIsValidateStateFlag As Boolean = False

      Dim objApplicationCountry As IApplicationCountry = Nothing

      If CountryCode.Length > 0 Then

        objApplicationCountry = CachedApplicationData.ApplicationDataCache.Country(CountryCode)

        If objApplicationCountry IsNot Nothing Then

          If objApplicationCountry.ValidateStateFlag = True Then
            boolIsValidateStateFlag = True
          End If

        End If

      End If

      Return boolIsValidateStateFlag

    End Function

#End Region 'IsValidateStateFlag region

#End Region 'Private method region

  End Class

End Namespace
