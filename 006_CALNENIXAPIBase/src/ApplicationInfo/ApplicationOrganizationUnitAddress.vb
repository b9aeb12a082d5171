' Keeps an organization unit's mailing and payment address blocks consistent as values are set.
' The IsMailingAddress and IsPaymentAddress flags switch each block between two states: editable
' with four required fields, or read-only with none required. OnFillComplete derives both flags
' from whether each label name is filled in. The state, city and postal code setters store the new
' value, check it against the country, state and postal code lookup collections through the
' private validation helpers, and put the previous value back when the check fails. The postal
' code setters also report the outcome through ValidationIssues, and each mailing field follows
' the same rules as its Pay-prefixed counterpart.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationOrganizationUnitAddress
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnitAddress
#Region "New()"
        ''' <summary>
        ''' Each constructor passes straight to the matching base constructor: a blank object, a
        ''' collection member, one built from a DataRow, one built from a schema, and one built by
        ''' deserialization.
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, row As DataRow)
            MyBase.New(Container, row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' True unlocks all fifteen mailing fields and makes LabelName, Address1, City and
        ''' CountryCode required; False clears those four requirements and locks the whole block
        ''' again.
        ''' </summary>
        Public Overrides Property IsMailingAddress As Boolean
            Get
                Return MyBase.IsMailingAddress
            End Get
            Set(value As Boolean)
                MyBase.IsMailingAddress = value
                If MyBase.IsMailingAddress = True Then
                    ' Here the fields are unlocked before they become required, and the False
                    ' branch drops the requirements before locking, so no field is ever required
                    ' and read-only at the same moment.
                    SetMailingAddressControlsReadonly(False)
                    MyBase.Required("LabelName") = True
                    MyBase.Required("Address1") = True
                    MyBase.Required("City") = True
                    MyBase.Required("CountryCode") = True
                Else
                    MyBase.Required("LabelName") = False
                    MyBase.Required("Address1") = False
                    MyBase.Required("City") = False
                    MyBase.Required("CountryCode") = False
                    SetMailingAddressControlsReadonly(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the IsMailingAddress pattern for the Pay-prefixed fields, with PayLabelName,
        ''' PayAddress1, PayCity and PayCountryCode as the required set.
        ''' </summary>
        Public Overrides Property IsPaymentAddress As Boolean
            Get
                Return MyBase.IsPaymentAddress
            End Get
            Set(value As Boolean)
                MyBase.IsPaymentAddress = value
                If MyBase.IsPaymentAddress = True Then
                    SetPaymentAddressControlsReadonly(False)
                    MyBase.Required("PayLabelName") = True
                    MyBase.Required("PayAddress1") = True
                    MyBase.Required("PayCity") = True
                    MyBase.Required("PayCountryCode") = True
                Else
                    MyBase.Required("PayLabelName") = False
                    MyBase.Required("PayAddress1") = False
                    MyBase.Required("PayCity") = False
                    MyBase.Required("PayCountryCode") = False
                    SetPaymentAddressControlsReadonly(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' A blank or whitespace value skips the lookup, so a state can always be cleared.
        ''' Otherwise the value is stored, checked against the current CountryCodeString, and
        ''' replaced by the previous state when the check fails, with no validation issue raised.
        ''' </summary>
        Public Overrides Property State As String
            Get
                Return MyBase.State
            End Get
            Set(pstrValue As String)
                Dim strState As String
                ' Saved so a rejected value can be rolled back.
                strState = MyBase.State
                MyBase.State = pstrValue
                If pstrValue.Trim <> "" Then
                    ' The check reads MyBase.State back rather than pstrValue, so it sees whatever
                    ' the base stored.
                    If Not IsStateValid(MyBase.State, CountryCodeString) Then
                        MyBase.State = strState
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Mirrors State, but validates against PayCountryCodeString.
        ''' </summary>
        Public Overrides Property PayState As String
            Get
                Return MyBase.PayState
            End Get
            Set(pstrValue As String)
                Dim strState As String
                strState = MyBase.PayState
                MyBase.PayState = pstrValue
                If pstrValue.Trim <> "" Then
                    If Not IsStateValid(MyBase.PayState, PayCountryCodeString) Then
                        MyBase.PayState = strState
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' A blank country accepts any state, and so does a known country whose ValidateStateFlag
        ''' is off. A country code with no record falls through to the state lookup. That lookup
        ''' filters on the state code and the country code together.
        ''' </summary>
        Private Function IsStateValid(ByVal pstrStateCode As String, ByVal pstrCountryCode As String) As Boolean
            Dim colApplicationCountries As IApplicationCountries
            Dim colApplicationStates As IApplicationStates

            If pstrCountryCode.Trim <> "" Then
                colApplicationCountries = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCountries")
                colApplicationCountries.Filter.Add("CountryCode", pstrCountryCode)
                colApplicationCountries.Fill()
                ' AndAlso stops before row 0 is indexed when no country row matched; with no
                ' match, or with ValidateStateFlag on, control reaches the state lookup below.
                If colApplicationCountries.Count > 0 _
                    AndAlso colApplicationCountries(0).ValidateStateFlag = False Then
                    Return True
                End If
            Else
                Return True
            End If

            colApplicationStates = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationStates")
            colApplicationStates.Fill(pstrCountryCode, pstrStateCode)
            Return colApplicationStates.Count > 0

        End Function

        ''' <summary>
        ''' Uses the same store, check and roll-back sequence as State, with IsCityValid against
        ''' CountryCodeString.
        ''' </summary>
        Public Overrides Property City As String
            Get
                Return MyBase.City
            End Get
            Set(pstrValue As String)
                Dim strCity As String
                strCity = MyBase.City
                MyBase.City = pstrValue
                If pstrValue.Trim <> "" Then
                    If Not IsCityValid(MyBase.City, CountryCodeString) Then
                        MyBase.City = strCity
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Payment copy of City, validated against PayCountryCodeString.
        ''' </summary>
        Public Overrides Property PayCity As String
            Get
                Return MyBase.PayCity
            End Get
            Set(pstrValue As String)
                Dim strCity As String
                strCity = MyBase.PayCity
                MyBase.PayCity = pstrValue
                If pstrValue.Trim <> "" Then
                    If Not IsCityValid(MyBase.PayCity, PayCountryCodeString) Then
                        MyBase.PayCity = strCity
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only the country code USA is checked, compared upper-cased, so any other country accepts
        ''' any city. For USA, a matching country row with ValidatePostalCodeFlag off also accepts.
        ''' Otherwise the city must appear in at least one ApplicationPostalCodes row. Example:
        ''' country usa, flag on, and a city with no postal code row returns False, and the City
        ''' setter restores the old city.
        ''' </summary>
        Private Function IsCityValid(ByVal pstrCity As String, ByVal pstrCountryCode As String) As Boolean
            Dim colApplicationCountries As IApplicationCountries
            Dim colApplicationPostalCodes As IApplicationPostalCodes

            If pstrCountryCode.ToUpper() <> "USA" Then
                Return True
            End If


            colApplicationCountries = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCountries")
            colApplicationCountries.Filter.Add("CountryCode", pstrCountryCode)
            colApplicationCountries.Fill()
            If colApplicationCountries.Count > 0 _
                AndAlso colApplicationCountries(0).ValidatePostalCodeFlag = False Then
                Return True
            End If

            ' The postal code collection is filtered by city alone, not by country or state.
            colApplicationPostalCodes = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes")
            colApplicationPostalCodes.Filter.Add("City", pstrCity)
            colApplicationPostalCodes.Fill()
            Return colApplicationPostalCodes.Count > 0
        End Function

        ''' <summary>
        ''' Unlike State and City, this setter calls ValidationIssues.Assert on every assignment,
        ''' blank values included.
        ''' </summary>
        Public Overrides Property PostalCode As String
            Get
                Return MyBase.PostalCode
            End Get
            Set(pstrValue As String)
                Dim strZip As String
                strZip = MyBase.PostalCode
                MyBase.PostalCode = pstrValue
                ' The If yields 0 or 1, which become False and True as a Boolean, so flag is True
                ' only for a rejected value. Example: blank input or a non-USA country gives 0, so
                ' flag is False and the value stays. A USA code with postal validation on and no
                ' matching row gives 1, so flag is True.
                Dim flag As Boolean = If(pstrValue.Trim = "" OrElse IsPostalCodeValid(MyBase.PostalCode, CountryCodeString), 0, 1)
                ValidationIssues.Assert(flag, New CALNENIX.API.Core.Validation.InvalidPropertyValue(Me, "PostalCode"))
                ' A rejected code is replaced by the code held before the set.
                If flag = True Then MyBase.PostalCode = strZip
            End Set
        End Property

        ''' <summary>
        ''' Payment copy of PostalCode, checked against PayCountryCodeString and reported under the
        ''' PayPostalCode property name.
        ''' </summary>
        Public Overrides Property PayPostalCode As String
            Get
                Return MyBase.PayPostalCode
            End Get
            Set(pstrValue As String)
                Dim strZip As String = String.Empty
                strZip = MyBase.PayPostalCode
                MyBase.PayPostalCode = pstrValue
                Dim flag As Boolean = If(pstrValue.Trim = "" OrElse IsPostalCodeValid(MyBase.PayPostalCode, PayCountryCodeString), 0, 1)
                ValidationIssues.Assert(flag, New CALNENIX.API.Core.Validation.InvalidPropertyValue(Me, "PayPostalCode"))
                If flag = True Then MyBase.PayPostalCode = strZip
            End Set
        End Property
        ''' <summary>
        ''' Uses the same country gate as IsCityValid, but the final lookup matches the PostalCode
        ''' column, so a USA code is valid when at least one postal code row carries it.
        ''' </summary>
        Private Function IsPostalCodeValid(ByVal pstrPostalCode As String, ByVal pstrCountryCode As String) As Boolean
            Dim colApplicationCountries As IApplicationCountries
            Dim colApplicationPostalCodes As IApplicationPostalCodes

            If pstrCountryCode.ToUpper() <> "USA" Then
                Return True
            End If

            colApplicationCountries = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCountries")
            colApplicationCountries.Filter.Add("CountryCode", pstrCountryCode)
            colApplicationCountries.Fill()
            If colApplicationCountries.Count > 0 _
                AndAlso colApplicationCountries(0).ValidatePostalCodeFlag = False Then
                Return True
            End If

            colApplicationPostalCodes = Me.GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes")
            colApplicationPostalCodes.Filter.Add("PostalCode", pstrPostalCode)
            colApplicationPostalCodes.Fill()
            Return colApplicationPostalCodes.Count > 0
        End Function

        ''' <summary>
        ''' After a load, the stored flags are replaced by whether each label name is non-empty.
        ''' Assigning them through Me runs the property setters above, so the required and read-only
        ''' states match the loaded data. The base completion runs first.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            If LabelName.ToString() <> "" Then
                Me.IsMailingAddress = True
            Else
                Me.IsMailingAddress = False
            End If

            If PayLabelName <> "" Then
                Me.IsPaymentAddress = True
            Else
                Me.IsPaymentAddress = False
            End If

        End Sub
        ''' <summary>
        ''' NotEnable True locks every mailing field and False unlocks them; IsMailingAddress sets
        ''' the Required flags separately.
        ''' </summary>
        Private Sub SetMailingAddressControlsReadonly(ByVal NotEnable As Boolean)
            MyBase.ReadOnly("LabelName") = NotEnable
            MyBase.ReadOnly("Address1") = NotEnable
            MyBase.ReadOnly("Address2") = NotEnable
            MyBase.ReadOnly("Address3") = NotEnable
            MyBase.ReadOnly("Address4") = NotEnable
            MyBase.ReadOnly("City") = NotEnable
            MyBase.ReadOnly("State") = NotEnable
            MyBase.ReadOnly("PostalCode") = NotEnable
            MyBase.ReadOnly("CountryCode") = NotEnable
            MyBase.ReadOnly("Phone1") = NotEnable
            MyBase.ReadOnly("Fax1") = NotEnable
            MyBase.ReadOnly("Email1") = NotEnable
            MyBase.ReadOnly("Phone2") = NotEnable
            MyBase.ReadOnly("Fax2") = NotEnable
            MyBase.ReadOnly("Email2") = NotEnable
        End Sub
        ''' <summary>
        ''' Payment counterpart of SetMailingAddressControlsReadonly, covering the fifteen
        ''' Pay-prefixed fields.
        ''' </summary>
        Private Sub SetPaymentAddressControlsReadonly(ByVal NotEnable As Boolean)
            MyBase.ReadOnly("PayLabelName") = NotEnable
            MyBase.ReadOnly("PayAddress1") = NotEnable
            MyBase.ReadOnly("PayAddress2") = NotEnable
            MyBase.ReadOnly("PayAddress3") = NotEnable
            MyBase.ReadOnly("PayAddress4") = NotEnable
            MyBase.ReadOnly("PayCity") = NotEnable
            MyBase.ReadOnly("PayState") = NotEnable
            MyBase.ReadOnly("PayPostalCode") = NotEnable
            MyBase.ReadOnly("PayCountryCode") = NotEnable
            MyBase.ReadOnly("PayPhone1") = NotEnable
            MyBase.ReadOnly("PayFax1") = NotEnable
            MyBase.ReadOnly("PayEmail1") = NotEnable
            MyBase.ReadOnly("PayPhone2") = NotEnable
            MyBase.ReadOnly("PayFax2") = NotEnable
            MyBase.ReadOnly("PayEmail2") = NotEnable
        End Sub
    End Class
End Namespace
