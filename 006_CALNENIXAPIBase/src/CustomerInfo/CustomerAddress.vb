' Keeps a customer address consistent as its fields change: it enforces edit, state, city and
' postal rules, rebuilds two display strings, and runs external address validation and geocoding
' when the object is validated. Each setter for a field that feeds the display rebuilds
' FormattedAddress and, for city, state, postal code and country, FormattedCityStatePostal, and
' every rebuild clears _IsAddressValidated. Validate uses that flag to decide whether
' ValidateAddress must call the configured validation service. ValidateAddress may then write the
' service's corrected address back through the same setters before it sets the flag last. Required
' flags and maximum lengths come from the cached address structures for the current country, so
' they are imposed again after a fill, after a country change and during Validate.
Imports System.Collections.Specialized
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.ExceptionManagement
Imports CALNENIX.Configuration

Imports Milerel.DataServices.Common

Namespace CustomerInfo

	''' <summary>
	''' Overrides the generated customer-address business object. The overrides add rules that
	''' depend on the current country, the linked address detail and settings read from the
	''' ThirdPartyInterfaces section.
	''' </summary>
	<Serializable()>
	Public Class CustomerAddress
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddress

#Region " Private Variables "
		''' <summary>
		''' Cached text built from DPVFootnoteCode. It is filled on first read of DPVFootnote and
		''' reused while it stays non-empty.
		''' </summary>
		Private _DPVFootnote As String = String.Empty
		''' <summary>
		''' True only after ValidateAddress leaves its issue at Error severity. Every call to
		''' BuildFormattedAddress or BuildFormattedCityStatePostal sets it back to False, so any
		''' later field change forces a new validation in Validate.
		''' </summary>
		Private _IsAddressValidated As Boolean = False
		Private _IsAddressValidationAutoRespond As Boolean = False
		''' <summary>
		''' Defaults to True, so UpdateRequiredPropertyForBlankAddressType imposes the structure
		''' rules unless a caller turns them off.
		''' </summary>
		Private _CanAddressFieldsBeMarkedRequired As Boolean = True

#End Region

#Region " Constructors and Destructors "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor required by the Serializable attribute; the base class
		''' restores the state.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region " Methods "

		''' <summary>
		''' The property info is read before the base call so its column name is at hand. A
		''' temporary key is then replaced with the next number App issues for this table and the
		''' CustomerAddressId column.
		''' </summary>
		Protected Overrides Sub NewKey(Optional ByVal Temporary As Boolean = False)
			Dim oSeqInfo As ILongValuePropertyInfo = CType(Schema.ValueProperties.Item("CustomerAddressId"), ILongValuePropertyInfo)
			MyBase.NewKey(Temporary)
			If (Temporary = True) Then
				CustomerAddressId = App.NextNumber(Schema.TableName, oSeqInfo.ColumnName)
			End If
		End Sub

		''' <summary>
		''' After the base builds the row, the organization's default country is applied when it is
		''' non-blank.
		''' </summary>
		Protected Overrides Sub BuildRow()
			Dim strCountryCode As String = ""
			MyBase.BuildRow()
			strCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
			If (strCountryCode.Trim.Length > 0) Then
				' This assignment goes through the overridden CountryCode setter, so it runs the
				' country check, imposes the field rules and rebuilds both formatted strings.
				CountryCode = CountryCode.List(strCountryCode).ToCodeObject
			End If
		End Sub
		''' <summary>
		''' Property-change notification stays off while the base finishes and the country rules are
		''' applied, so those internal changes raise no change events. The rules are only imposed
		''' when a country is set.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			DisableNotifyPropertyChange = True
			MyBase.OnFillComplete()
			If (Not (Me.CountryCodeString = "")) Then ImposeRequiredAndMaxLength()
			DisableNotifyPropertyChange = False
		End Sub

#Region " Address -> CityStateZip methods "

#Region " Formatted Address Methods "

		Protected Overrides Sub BuildFormattedAddress()
			Dim i As Integer
			Dim strAddress As String = String.Empty
			Dim strFirstLineText As String = String.Empty
			Dim strSecondLineText As String = String.Empty
			Dim strLineDelimiter As String = String.Empty
			Dim ds As DataView = Nothing
			Dim strCntryCode As String = String.Empty
			Dim oAddPropertyStructures As ICustomerAddressStructures = Nothing

			Dim strDefaultCountryCode As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
			Try
				' Uses the structures for the address's own country. A missing or empty list falls
				' back to the structures for all countries.
				oAddPropertyStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CountryCodeString)
				If (oAddPropertyStructures Is Nothing OrElse oAddPropertyStructures.Count = 0) Then
					oAddPropertyStructures = CustomerAddressStructuresAll
				End If

				With oAddPropertyStructures
					' The line/position sort is what makes the line-change test below work.
					' Entries for one line must arrive together and in display order.
					.Sort("LineNumber", "Position")
					' Loop through all address structure
					Dim strPreviousLine As String = ""
					Dim strCurrentLine As String = ""
					'find the max line for the address struuctures that matter to the CountryCode of the address.
					'find max line -1 and that will be the break for the address we search for.
					For i = 0 To .Count - 1
						With .Item(i)
							' Entries without LabelFlag contribute nothing and do not update
							' strPreviousLine.
							If (.LabelFlag) Then
								' strPreviousLine is empty only before the first labelled entry,
								' so the first entry never flushes. Lines that are blank after
								' TrimEnd are dropped rather than written as empty lines.
								If (Not strPreviousLine = "") AndAlso (Not CInt(strPreviousLine) = .LineNumber) Then
									If (Not strCurrentLine.TrimEnd = "") Then
										If (strFirstLineText = "") Then
											strFirstLineText &= strCurrentLine
										Else
											strFirstLineText &= Environment.NewLine & strCurrentLine
										End If
										' Strips one trailing copy of the most recent non-empty
										' delimiter. While no delimiter has been seen, Right and
										' Len of an empty string make this a no-op.
										If (Right(strFirstLineText, Len(strLineDelimiter)) = strLineDelimiter) Then
											strFirstLineText = Left(strFirstLineText, Len(strFirstLineText) - Len(strLineDelimiter))
										End If
									End If
									strCurrentLine = ""
								End If
								Dim strCheckField As String
								Dim oValueProperty As IPropertyInfo = Nothing
								Dim blStringCheck As Boolean = False
								' Finds the string property whose ColumnName equals the
								' structure's FieldName. Exit For leaves oValueProperty on that
								' match, and the code below reads its value through it.
								For Each oValueProperty In Schema.ValueProperties
									'The fieldname of each ICustomerAddressStructure object
									'has to exist in the parent object.
									'So we dont do it for MultilineAddress and something else
									If TypeOf oValueProperty Is CALNENIX.API.Core.IStringValuePropertyInfo Then
										strCheckField = CType(oValueProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName
										If strCheckField = .FieldName Then
											blStringCheck = True
											Exit For
										End If

									End If
								Next
								If (blStringCheck = True) Then
									' The country code is printed only when it differs from the
									' organization's default country, so domestic addresses do not
									' show it.
									If (.FieldName = "COUNTRY_CODE") Then
										If (Not strDefaultCountryCode = CountryCodeString) Then
											strCurrentLine &= CountryCode.ToString()
										End If
									Else
										strCurrentLine &= GetPropertyValue(oValueProperty.Name)
									End If
									' The delimiter is added only after a non-blank value, so
									' empty fields leave no stray separators. The last non-empty
									' delimiter is remembered for trimming.
									If GetPropertyValue(oValueProperty.Name).Trim <> "" Then
										strCurrentLine &= .Delimiter
										If Not .Delimiter = "" Then
											strLineDelimiter = .Delimiter
										End If
									End If
								End If
								' LineNumber is stored as a string and converted back with CInt in
								' the line-change test.
								strPreviousLine = .LineNumber
							End If
						End With
					Next i

					' These two identical steps remove up to two trailing copies of the delimiter
					' from the lines already flushed. The last line is appended afterwards, so it
					' keeps any trailing delimiter. For example, a blank postal code leaves
					' "Springfield, IL " with its trailing space.
					If (Right(strFirstLineText, Len(strLineDelimiter)) = strLineDelimiter) Then
						strFirstLineText = Left(strFirstLineText, Len(strFirstLineText) - Len(strLineDelimiter))
					End If

					If (Right(strFirstLineText, Len(strLineDelimiter)) = strLineDelimiter) Then
						strFirstLineText = Left(strFirstLineText, Len(strFirstLineText) - Len(strLineDelimiter))
					End If

					' Flushes the last line the loop built, unless it is blank.
					If (Not strCurrentLine.TrimEnd = "") Then
						If (strFirstLineText = "") Then
							strFirstLineText &= strCurrentLine
						Else
							strFirstLineText &= Environment.NewLine & strCurrentLine
						End If
					End If
				End With

				'Send to base class to set the combined address
				Schema.Item("FormattedAddress").IsReadOnly.OnInsert = False
				' FormattedAddress is read-only on insert, so that flag is lifted only for this
				' assignment and then restored.
				FormattedAddress = strFirstLineText
				Schema.Item("FormattedAddress").IsReadOnly.OnInsert = True

				' A rebuilt address has not been validated, so Validate will call ValidateAddress
				' again.
				_IsAddressValidated = False

			Catch ex As Exception
				' Any failure is rethrown as a plain Exception that carries the original message.
				' The Finally block still runs UpdateAddressStatus.
				Throw New Exception(ex.Message)

			Finally
				If Not ds Is Nothing Then
					ds.Dispose()
					ds = Nothing
				End If
				oAddPropertyStructures = Nothing
				' Runs after every rebuild, whether or not it succeeded, so editing a modified
				' address can revert a BAD status.
				UpdateAddressStatus()
			End Try
		End Sub

		''' <summary>
		''' Writes the city/state/postal line into the read-only FormattedCityStatePostal by lifting
		''' the read-only flag around the assignment. Like BuildFormattedAddress, it clears the
		''' validated flag.
		''' </summary>
		Private Sub BuildFormattedCityStatePostal()
			With Schema.Item("FormattedCityStatePostal")
				.IsReadOnly.OnInsert = False
				FormattedCityStatePostal = GetFormattedCityStatePostal(New String() {"CITY", "STATE", "POSTAL_CODE"})
				.IsReadOnly.OnInsert = True
				_IsAddressValidated = False
			End With
		End Sub

		' Fields Array can include entries like "CITY", "STATE", "POSTAL_CODE"
		Private Function GetFormattedCityStatePostal(ByVal Fields() As String) As String

			' Uses the same line-building algorithm as BuildFormattedAddress, but only structures
			' whose FieldName is in Fields contribute text. The result is returned instead of
			' being stored.
			Dim strCityStateZip As String = String.Empty
			Dim strFirstLineTxt As String = String.Empty
			Dim strSecondLineTxt As String = String.Empty
			Dim strLineDelimeter As String = String.Empty
			Dim ds As DataView = Nothing
			Dim oCityStatePostalStructures As ICustomerAddressStructures = Nothing
			Dim i As Integer
			Dim strCountryCode As String = String.Empty
			Try
				strCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
				oCityStatePostalStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CountryCodeString)
				If (oCityStatePostalStructures Is Nothing OrElse oCityStatePostalStructures.Count = 0) Then
					oCityStatePostalStructures = CustomerAddressStructuresAll
				End If
				With oCityStatePostalStructures
					.Sort("LineNumber", "Position")
					Dim strPreviousLine As String = ""
					Dim strCurrentLine As String = ""
					For i = 0 To .Count - 1
						With .Item(i)

							If (CALNENIX.Common.Utilities.StringInArr(.FieldName, Fields)) Then
								If (.LabelFlag) Then
									If (Not strPreviousLine = "") AndAlso (Not CInt(strPreviousLine) = .LineNumber) Then
										If (Not strCurrentLine.TrimEnd = "") Then
											If (strFirstLineTxt = "") Then
												strFirstLineTxt &= strCurrentLine
											Else
												strFirstLineTxt &= Environment.NewLine & strCurrentLine
											End If

											If (Right(strFirstLineTxt, Len(strLineDelimeter)) = strLineDelimeter) Then
												strFirstLineTxt = Left(strFirstLineTxt, Len(strFirstLineTxt) - Len(strLineDelimeter))
											End If
										End If
										strCurrentLine = ""
									End If
									Dim strCheckField As String
									Dim oValueProperty As IPropertyInfo = Nothing
									Dim blStringCheck As Boolean = False
									For Each oValueProperty In Schema.ValueProperties
										'The fieldname of each ICustomerAddressStructure object
										'has to exist in the parent object.
										'So we dont do it for MultilineAddress and something else
										If TypeOf oValueProperty Is CALNENIX.API.Core.IStringValuePropertyInfo Then
											strCheckField = CType(oValueProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName
											If strCheckField = .FieldName Then
												blStringCheck = True
												Exit For
											End If

										End If
									Next
									If (blStringCheck = True) Then
										If (.FieldName = "COUNTRY_CODE") Then
											If (Not strCountryCode = CountryCodeString) Then
												strCurrentLine &= CountryCode.ToString()
											End If
										Else
											strCurrentLine &= GetPropertyValue(oValueProperty.Name)
										End If
										If GetPropertyValue(oValueProperty.Name).Trim <> "" Then
											strCurrentLine &= .Delimiter
											If Not .Delimiter = "" Then
												strLineDelimeter = .Delimiter
											End If
										End If
									End If
								End If
							End If
							strPreviousLine = .LineNumber
						End With
					Next i

					If (Right(strFirstLineTxt, Len(strLineDelimeter)) = strLineDelimeter) Then
						strFirstLineTxt = Left(strFirstLineTxt, Len(strFirstLineTxt) - Len(strLineDelimeter))
					End If

					If (Right(strFirstLineTxt, Len(strLineDelimeter)) = strLineDelimeter) Then
						strFirstLineTxt = Left(strFirstLineTxt, Len(strFirstLineTxt) - Len(strLineDelimeter))
					End If

					If (Not strCurrentLine.TrimEnd = "") Then
						If (strFirstLineTxt = "") Then
							strFirstLineTxt &= strCurrentLine
						Else
							strFirstLineTxt &= Environment.NewLine & strCurrentLine
						End If
					End If
				End With
				Return strFirstLineTxt
			Catch ex As Exception
				Throw New Exception(ex.Message)
			Finally
				If Not ds Is Nothing Then
					ds.Dispose()
					ds = Nothing
				End If
				oCityStatePostalStructures = Nothing
			End Try
		End Function

		''' <summary>
		''' Uses the shared formatter with the country fields in place of the postal code.
		''' COUNTRY_CODE still appears only when it differs from the organization default.
		''' </summary>
		Public Overrides Function GetFormattedCityStateAndCountry() As String
			Return GetFormattedCityStatePostal(New String() {"CITY", "STATE", "COUNTRY_CODE", "COUNTRY_DESCR"})
		End Function

#End Region

#End Region

		''' <summary>
		''' Determines whether the Address Status should be updated
		''' </summary>
		''' <remarks>Specifically, whether the Address should be reverted to 'Good' if any properties change </remarks>
		Private Sub UpdateAddressStatus()
			' Acts only on modified objects. When the linked detail's status is exactly "BAD" it
			' becomes "GOOD", and this object's own status string is reverted as well when
			' StringsEqual matches it to "BAD".
			If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified Then
				Dim oAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Me.GetAddressDetail()
				If oAddressDetail IsNot Nothing Then
					If oAddressDetail.AddressStatusCodeString = "BAD" Then
						oAddressDetail.AddressStatusCode.Code = "GOOD"
						If CALNENIX.Common.Utilities.StringsEqual(Me.AddressStatusCodeString, "BAD", True) Then
							Me.AddressStatusCodeString = "GOOD"
						End If
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' per CE-106 do the following
		''' 1.) I want to be able to prevent an invalid address from being added to the file. 
		'''     Rule 25010 – Address Status “Bad”, will hold any errors when the Address Category is Home, Business, or Bill To. 
		'''     If the Address Category is set to “Alert” then we should allow it to be added as it can be a bad address.
		''' 2.) During the save we should dupe check, address validate and GeoLocate if the countrycode is US or Can.
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub Validate()
			' Deleted objects are skipped entirely. The steps then run in order: fix the required
			' flags, drop the previous address-validation issue, run the base rules, check the
			' order-based update lock, and, only for a valid address with a detail, run external
			' validation, geocoding and change logging.
			Dim detail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
			Dim strKey As String = ""
			Dim oCustAddressInterfaceIssue As CALNENIX.API.Core.Validation.IIssue
			If (Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted) Then
				detail = Me.GetAddressDetail
				UpdateRequiredPropertyForBlankAddressType(detail)

				' The stale issue for this address is removed so that ValidateAddress can add a
				' fresh one. The issue's previous response is not carried forward.
				strKey = AddressValidationIssue.GetKey(Me, CStr(CustomerAddressId))
				oCustAddressInterfaceIssue = ValidationIssues(strKey)
				If (Not oCustAddressInterfaceIssue Is Nothing) Then
					ValidationIssues.Remove(oCustAddressInterfaceIssue)
				End If

				' The base rules are skipped when the parent's schema is named
				' "CALNENIX.API.CustomerInfo.ICustomers" (case-insensitive); they run when there
				' is no parent or any other parent.
				If (Me.ParentObject Is Nothing OrElse Not String.Equals(Me.ParentObject.Schema.Name, "CALNENIX.API.CustomerInfo.ICustomers", StringComparison.OrdinalIgnoreCase)) Then
					MyBase.Validate()
				End If

				'FATCA SRS 1/23: If we update anything after the address has been fatca try-ed or done manually we give an error unless we change/add something.
				CannotUpdateAddressIssue.Assert(Not (Me.IsNewObjectFlag OrElse Me.CanUpdateAddress), Me)

				' The assert above passes a condition that is True only for an existing address
				' whose CanUpdateAddress returns False. The block below runs only while the object
				' is still valid and has a linked detail.
				If Me.IsValid AndAlso detail IsNot Nothing Then
					If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added OrElse Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified) Then
						If (Not (Me.ParentObject Is Nothing) AndAlso (TypeOf (Me.ParentObject) Is CALNENIX.API.CustomerInfo.ICustomerAddressDetail)) Then

							' Only added or modified addresses whose parent is an address detail
							' are validated and geocoded. ValidateAddress is called only when no
							' field has changed since the last successful validation.
							If (Me.IsAddressValidated = False) Then
								Me.ValidateAddress()
							End If

							'Changes made under CE-28768

							If Utilities.StringsEqual(Me.CountryCodeString.Trim().ToUpper(), "USA") AndAlso Not Settings.GetStringValue("ThirdPartyInterfaces", "UserDefinedAddressValidatorService", "Enabled").ToLower() = "true" AndAlso
								Settings.GetStringValue("ThirdPartyInterfaces", "CDQPGeoCoding", "Enabled").ToLower() = "true" Then
								' Geocoding runs only for "USA" addresses while the user-defined
								' validator is disabled and geocoding is enabled. Otherwise, with
								' the user-defined validator disabled, the coordinates are zeroed.
								' With it enabled, the coordinates ValidateAddress copied from
								' that service are kept.
								GeoCodeAdddress()
							ElseIf Not Settings.GetStringValue("ThirdPartyInterfaces", "UserDefinedAddressValidatorService", "Enabled").ToLower() = "true" Then
								Me.Latitude = Decimal.Zero
								Me.Longitude = Decimal.Zero
							End If

						End If
					End If

					' Only modified addresses log a change on the detail; newly added ones do not.
					If (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified) Then
						detail.LogAddressChangeInformation()
					End If
				End If

			End If
		End Sub

		''' <summary>
		''' This function checks whether the address can be updated based on condition provided in CALNENIX-1752
		''' </summary>
		''' <returns> Boolean</returns>
		''' <remarks>FATCA SRS 1/23: Once the address RuleFatcaRequired gets set to 'Yes', subsequent changes to zip, city, county, state and country
		''' shouldn't allow changes once the EXP module has been used (see rule 327)
		''' If vAR_ADDRESS has orders with order balance due left, then you can't update city, county, state, postal code or country.</remarks>
		Public Overrides Function CanUpdateAddress() As Boolean
			' Returns True unless the postal code, state, country, county or city has changed and
			' an order line ships to this address with unposted shipping or tax amounts. Which
			' order lines count depends on the subsystem rules in the WHERE clause.
			Dim canUpdate As Boolean = True
			Dim query As New System.Text.StringBuilder
			Dim fatcaData As DataSet
			If Me.IsPropertyValueChanged("PostalCode") OrElse Me.IsPropertyValueChanged("State") OrElse Me.IsPropertyValueChanged("CountryCode") OrElse Me.IsPropertyValueChanged("County") OrElse Me.IsPropertyValueChanged("City") Then
				query.AppendLine("SELECT TOP 1 1 ")
				query.AppendLine(" FROM ORDER_DETAIL ")
				query.AppendLine(" WHERE SHIP_ADDRESS_ID = ")
				' The address id is passed through Functions.QuoteString before it is placed into
				' the SQL text.
				query.AppendLine(Functions.QuoteString(Me.CustomerAddressId))
				query.AppendLine(" AND (BASE_SHIP_AMOUNT > 0 OR BASE_TAX_AMOUNT > 0) ")
				query.AppendLine(" AND ((SUBSYSTEM = 'INV' and FULFILL_STATUS_CODE NOT IN ('S', 'P') and INVOICE_POSTED_FLAG = 'N' ) OR")
				query.AppendLine(vbTab & "(SUBSYSTEM = 'ADV' AND INVOICE_POSTED_FLAG = 'N') OR (SUBSYSTEM NOT IN ('INV', 'ADV') AND INVOICE_NO IS NULL)) ")
				fatcaData = App.GetData(New CALNENIX.DataAccess.SimpleRequest("ORDER_DETAIL", query.ToString, Nothing)).Unpack
				' SELECT TOP 1 yields at most one row, so exactly one table with one row means a
				' blocking order exists. Any other result, including a Nothing data set, allows
				' the update.
				canUpdate = Not (fatcaData IsNot Nothing AndAlso fatcaData.Tables.Count = 1 AndAlso fatcaData.Tables(0).Rows.Count = 1)
			End If
			Return canUpdate
		End Function

		''' <summary>
		''' For a detail of type "BLANK", every address field mapped by the country's structures is
		''' made optional except COUNTRY_CODE. For other types the structure rules are imposed when
		''' CanAddressFieldsBeMarkedRequired is True. Notifications are suppressed throughout.
		''' </summary>
		Private Sub UpdateRequiredPropertyForBlankAddressType(ByVal oAddressDetail As ICustomerAddressDetail)
			If Not oAddressDetail Is Nothing Then
				' The BLANK branch does nothing when the country code is empty or has no structure
				' list; unlike ImposeRequiredAndMaxLength, it does not fall back to the structures
				' for all countries.
				If oAddressDetail.AddressTypeCodeString = "BLANK" Then
					'Here is a fix for CALNENIX-6365 implemented a-la CE-35765
					DisableNotifyPropertyChange = True
					If (CountryCodeString <> "") Then
						Dim oAddPropertyStructures As CALNENIX.API.CustomerInfo.ICustomerAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CountryCodeString)
						If (oAddPropertyStructures IsNot Nothing) Then
							For Each entity As CALNENIX.API.CustomerInfo.ICustomerAddressStructure In oAddPropertyStructures
								Dim entityProperty As CALNENIX.API.Core.IPropertyInfo = Nothing
								Dim blEntityExists As Boolean = False
								' entityProperty is set before each comparison, so after Exit For
								' it is the matching property. When nothing matches,
								' blEntityExists stays False and the last candidate is ignored.
								For Each oValueProperty As IPropertyInfo In Schema.ValueProperties
									'The fieldname of each ICustomerAddressStructure object
									'has to exist in this(CustomerAddress) object.
									'So we dont do it for MultilineAddress and something else
									If TypeOf oValueProperty Is CALNENIX.API.Core.IStringValuePropertyInfo Then
										entityProperty = oValueProperty
										If CType(oValueProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName = entity.FieldName Then
											blEntityExists = True
											Exit For
										End If
									End If
								Next
								If (blEntityExists) Then
									' Required is only written when it is currently True, which
									' avoids redundant property writes.
									If CType(entityProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName <> "COUNTRY_CODE" Then
										If (Required(entityProperty.Name)) Then Required(entityProperty.Name) = False
									End If
								End If
							Next
						End If
					End If
					DisableNotifyPropertyChange = False
				Else
					DisableNotifyPropertyChange = True
					If (CanAddressFieldsBeMarkedRequired) Then
						ImposeRequiredAndMaxLength()
					End If

					DisableNotifyPropertyChange = False
				End If
			End If
		End Sub

		Private Function CreateNewLinkedAddress() As Boolean
			Return False
		End Function

		Private Function RetrieveRelatedAddressDetails() As ICustomerAddressDetails
			If (Not Details Is Nothing) Then
				Return Details
			End If
			Return Nothing
		End Function

		''' <summary>
		''' In add mode the detail is the container's parent. Otherwise it is found in Details by
		''' the three key fields, so each address is paired with its own detail when a customer has
		''' several addresses. Returns Nothing when neither source yields one.
		''' </summary>
		Private Function GetAddressDetail() As ICustomerAddressDetail
			Dim oDetail As ICustomerAddressDetail = Nothing
			Dim childCollection As CALNENIX.API.CustomerInfo.ICustomerAddressDetails = Nothing
			If (Not Container.ParentObject Is Nothing AndAlso TypeOf Container.ParentObject Is ICustomerAddressDetail) Then
				'In add mode
				oDetail = CType(Container.ParentObject, ICustomerAddressDetail)
			End If
			' Details is searched only when the container's parent did not provide the detail.
			If (oDetail Is Nothing AndAlso Details.Count > 0) Then
				'in view mode, this ensures proper 1:1 relation between address detail and customer address object when multiple address exists.
				Dim search As New ListDictionary
				With search
					.Add("MasterCustomerId", MasterCustomerId)
					.Add("SubCustomerId", SubCustomerId)
					.Add("CustomerAddressId", CustomerAddressId)
				End With
				oDetail = CType(Details.FindObject(search), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			End If
			Return oDetail
		End Function

		''' <summary>
		''' Applies each structure's required flag and maximum length to the matching string
		''' property. The structures for all countries are used when the current country has none.
		''' </summary>
		Private Sub ImposeRequiredAndMaxLength()
			Dim oAddressStructures As CALNENIX.API.CustomerInfo.ICustomerAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructures(CountryCodeString)

			If (oAddressStructures Is Nothing) OrElse (oAddressStructures.Count = 0) Then
				oAddressStructures = CachedApplicationData.ApplicationDataCache.CustomerAddressStructuresAll
			End If
			For Each entity As CALNENIX.API.CustomerInfo.ICustomerAddressStructure In oAddressStructures
				Dim entityProperty As CALNENIX.API.Core.IPropertyInfo = Nothing
				Dim blEntityExists As Boolean = False
				For Each oValueProperty As IPropertyInfo In Schema.ValueProperties
					'The fieldname of each ICustomerAddressStructure object
					'has to exist in this(CustomerAddress) object.
					'So we dont do it for MultilineAddress and something else
					If TypeOf oValueProperty Is CALNENIX.API.Core.IStringValuePropertyInfo Then
						' The same matching pattern as in
						' UpdateRequiredPropertyForBlankAddressType: only a property whose
						' ColumnName equals the structure's FieldName is changed.
						entityProperty = oValueProperty
						If CType(oValueProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName = entity.FieldName Then
							blEntityExists = True
							Exit For
						End If
					End If
				Next
				If (blEntityExists) Then
					If CType(entityProperty, CALNENIX.API.Core.IStringValuePropertyInfo).ColumnName <> "COUNTRY_CODE" Then
						' Address1 is made optional instead of required when the structure
						' requires it, SFDCFormattedAddress is non-empty, and AddModOperatorAlias
						' equals the specific alias tested here. In every other case the
						' structure's flag applies as is.
						If (entityProperty.Name = "Address1") AndAlso (entity.RequiredFlag) AndAlso (Not String.IsNullOrEmpty(SFDCFormattedAddress)) AndAlso (String.Equals(Me.AddModOperatorAlias, "WEB_CUS560")) Then
							Required(entityProperty.Name) = Not entity.RequiredFlag
						Else
							Required(entityProperty.Name) = entity.RequiredFlag
						End If
						' MaxLength is copied for every matched field except COUNTRY_CODE, whether
						' or not it is required.
						CType(entityProperty, CALNENIX.API.Core.IStringValuePropertyInfo).MaxLength = entity.MaxLength
					End If
				End If
			Next
		End Sub

		Public Overrides Property Address1() As String
			Get
				Return MyBase.Address1()
			End Get
			Set(ByVal Value As String)
				' A non-empty value is silently dropped while CanEdit is False, but an empty value
				' still clears the field. The same guard appears on Address2 through Address4,
				' PostalCode and State.
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				' Assigning an unchanged value is a no-op, so the formatted address is not rebuilt
				' and the validated flag survives.
				If (Value <> Address1) Then
					MyBase.Address1() = Value
					BuildFormattedAddress()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set
		End Property

		Public Overrides Property Address2() As String
			Get
				Return MyBase.Address2()
			End Get
			Set(ByVal Value As String)
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				If (Value <> Address2) Then
					MyBase.Address2() = Value
					BuildFormattedAddress()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set
		End Property

		Public Overrides Property Address3() As String
			Get
				Return MyBase.Address3()
			End Get
			Set(ByVal Value As String)
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				If (Value <> Address3) Then
					MyBase.Address3() = Value
					BuildFormattedAddress()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set
		End Property

		Public Overrides Property Address4() As String
			Get
				Return MyBase.Address4()
			End Get
			Set(ByVal Value As String)
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				If (Value <> Address4) Then
					MyBase.Address4() = Value
					BuildFormattedAddress()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set
		End Property

		Public Overrides Property County() As String
			Get
				Return MyBase.County()
			End Get
			Set(ByVal Value As String)
				' Unlike the address lines, County rejects every value, including an empty one,
				' while CanEdit is False.
				If (Not CanEdit) Then
					Exit Property
				End If

				If (Value <> County) Then
					MyBase.County() = Value
					BuildFormattedAddress()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set
		End Property

		Public Overrides Property CountryCode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.CountryCode()
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Applies a new country: it checks the country is active, refreshes the
				' description, rebuilds both formatted strings, recomputes IsDefaultCountryCode
				' and, when the country changed, re-imposes field rules and clears postal code,
				' city and state.
				Dim strOrgCountry As String = ""

				If (Not CanEdit) Then
					Exit Property
				End If

				Dim OldCountryCodeString As String = MyBase.CountryCodeString

				' The code is stored before the check because IsCountryCodeValid reads
				' CountryCodeString, not its argument. An inactive country throws
				' ApplicationException with the new code already stored.
				MyBase.CountryCode = Value

				If (Value.Code.Trim <> "") Then
					If (Not IsCountryCodeValid(Value.Code)) Then
						MyBase.CountryCode = MyBase.CountryCode.List(OldCountryCodeString).ToCodeObject
						Exit Property
					Else
						If Not Utilities.StringsEqual(OldCountryCodeString, MyBase.CountryCodeString, True) Then
							ImposeRequiredAndMaxLength()
						End If
						' The description comes from the cached country record for the new code.
						MyBase.CountryDescription = CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).CountryDescription
					End If
				Else
					' The base property is written directly because the overridden
					' CountryDescription setter ignores an empty value while a country code is
					' present.
					MyBase.CountryDescription = ""
				End If

				BuildFormattedAddress()
				BuildFormattedCityStatePostal()

				strOrgCountry = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
				' Stays True when the organization has no default country or the new code equals
				' it.
				IsDefaultCountryCode = True

				If strOrgCountry <> "" AndAlso CountryCodeString <> strOrgCountry Then
					IsDefaultCountryCode = False
				End If

				' The old postal code, city and state belong to the previous country, so they are
				' cleared through their own setters, which run their edit checks and rebuild the
				' formatting.
				If MyBase.CountryCodeString <> OldCountryCodeString Then
					ImposeRequiredAndMaxLength()
					If PostalCode.Length > 0 Then
						PostalCode = ""
					End If
					If City.Length > 0 Then
						City = ""
					End If
					If State.Length > 0 Then
						State = ""
					End If
				End If

				If CreateNewLinkedAddress Then
					Exit Property
				End If

			End Set
		End Property

		''' <summary>
		''' Throws instead of returning False, so callers only ever receive True. It checks the
		''' current CountryCodeString and ignores Value.
		''' </summary>
		Private Function IsCountryCodeValid(ByVal Value As String) As Boolean
			If CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).ActiveFlag = False Then
				Throw New ApplicationException("Country Is InActive")
			End If
			Return True
		End Function

		Public Overrides Property CountryDescription() As String
			Get
				Return MyBase.CountryDescription()
			End Get
			Set(ByVal Value As String)
				' While a country code is set, an empty description cannot be assigned, so the
				' description stays in step with the code.
				If (Value = "" AndAlso CountryCodeString.Trim <> "") Then
					Exit Property
				End If

				MyBase.CountryDescription() = Value

			End Set
		End Property

		Public Overrides Property State() As String
			Get
				Return MyBase.State()
			End Get
			Set(ByVal Value As String)
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				' The previous state is kept so an invalid value can be reverted. No validation
				' issue is raised here, unlike PostalCode and City.
				Dim sOrig As String = MyBase.State

				MyBase.State() = Value

				' A blank state is always accepted. A non-blank state is checked against the
				' current country and, if rejected, the old value is restored without rebuilding
				' the formatting.
				If (Value.Trim <> "") AndAlso (Not IsStateValid()) Then
					MyBase.State() = sOrig
				Else
					BuildFormattedAddress()
					BuildFormattedCityStatePostal()

					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set

		End Property

		''' <summary>
		''' Returns False when no country is set, so a non-blank state entered before the country is
		''' reverted. Countries whose ValidateStateFlag is off accept any state. Otherwise the state
		''' must match a StateCode in the country's cached States.
		''' </summary>
		Private Function IsStateValid() As Boolean
			If CountryCodeString.Trim <> "" Then
				'Only validate the state code ___IF___ this country say that we should
				If Not CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).ValidateStateFlag Then
					Return True
				End If
				Return ((CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).States.FindObject("StateCode", Me.State) IsNot Nothing))
			Else
				Return False
			End If
		End Function

		Public Overrides Property PostalCode() As String
			Get
				Return MyBase.PostalCode()
			End Get
			Set(ByVal Value As String)
				Dim blError As Boolean
				If (Value.Length > 0 AndAlso Not CanEdit) Then
					Exit Property
				End If

				' IsPostalCodeValid can clear the base value itself, so the old value is captured
				' first.
				Dim OldValue As String = MyBase.PostalCode
				MyBase.PostalCode() = Value
				' Blank values are never errors. A non-blank value is an error when
				' IsPostalCodeValid returns False.
				blError = ((Not Value.Trim = "") AndAlso Not IsPostalCodeValid())

				' The invalid-value issue is asserted with the error flag, so the issue is raised
				' or cleared to match this result.
				ValidationIssues.Assert(blError, New CALNENIX.API.Core.Validation.InvalidPropertyValue(Me, "PostalCode"))
				If blError Then
					' The old value is restored only if there was one. For "USA" with an empty old
					' value, "1234" stays in place with the issue raised, while "ABC" is left
					' empty because IsPostalCodeValid cleared it. With an old value of "55555",
					' either is reverted to "55555".
					If (Not String.IsNullOrEmpty(OldValue)) Then 'VC-227
						MyBase.PostalCode() = OldValue
					End If
				Else
					BuildFormattedAddress()
					BuildFormattedCityStatePostal()
					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If
			End Set

		End Property

		''' <summary>
		''' Only "USA" addresses are checked. A value shorter than six characters that is not all
		''' digits is cleared and rejected, and so is any value shorter than five characters. When
		''' the country's ValidatePostalCodeFlag is on, the code must then exist in the postal-code
		''' data.
		''' </summary>
		Public Overrides Function IsPostalCodeValid() As Boolean
			Dim oPostalCode As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes

			If (CountryCodeString.ToUpper <> "USA") Then
				Return True
			End If

			If (PostalCode.Length < 6) AndAlso (Not Text.RegularExpressions.Regex.IsMatch(PostalCode, "^\d{1,9}$")) Then
				MyBase.PostalCode = ""
				Return False
			End If

			If (PostalCode.Length < 5) Then
				Return False
			End If

			'CALNENIX1668 & 1285 - Moved code to enumeration setting
			If Not CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).ValidatePostalCodeFlag Then
				Return True
			End If

			' Account for +4 zip codes by only looking at the first 5 digits for postal code validity
			If (PostalCode.Contains("-")) Then
				' For ZIP+4 values such as "55555-1234", a postal-code collection is filled with
				' the first five characters, "55555". Values without a hyphen use the
				' PostalCodeInfo lookup instead.
				oPostalCode = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
				With oPostalCode
					.Filter.Add("PostalCode", PostalCode.Substring(0, 5))
					.Fill()
				End With
			Else
				oPostalCode = PostalCodeInfo
			End If

			Return (oPostalCode.Count > 0)

		End Function

		Public Overrides Property City() As String
			Get
				Return MyBase.City()
			End Get
			Set(ByVal Value As String)
				If (Not CanEdit) Then
					Exit Property
				End If

				Dim blError As Boolean
				Dim OrigCity As String = MyBase.City

				MyBase.City() = Value

				' Empty values are never errors. An invalid city is always reverted, but the
				' invalid-value issue is asserted only for objects that are not newly added.
				blError = (Not String.IsNullOrEmpty(Value) AndAlso Not IsCityValid())

				Me.ValidationIssues.Assert((Not (Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added) AndAlso blError), New CALNENIX.API.Core.Validation.InvalidPropertyValue(Me, "City"))

				If blError Then
					MyBase.City() = OrigCity

				Else
					BuildFormattedAddress()
					BuildFormattedCityStatePostal()

					If CreateNewLinkedAddress Then
						Exit Property
					End If
				End If

			End Set

		End Property

		''' <summary>
		''' Only "USA" addresses with the country's ValidatePostalCodeFlag on are checked. They are
		''' valid when the CityInfo lookup returns at least one postal-code entry.
		''' </summary>
		Public Overrides Function IsCityValid() As Boolean
			If (CountryCodeString.ToUpper <> "USA") Then
				Return True
			End If
			'CALNENIX1668 & 1285 - Moved code to enumeration setting
			If Not CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).ValidatePostalCodeFlag Then
				Return True
			End If

			Dim AppPostalCodes As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes = CityInfo
			Return (AppPostalCodes.Count > 0)

		End Function

		Public Overrides ReadOnly Property CanEdit() As Boolean
			Get
				' Edits are always allowed when no country is set or no detail is linked. A BLANK
				' detail forbids them, a detail with a company master customer allows them, and a
				' detail whose address belongs to another master customer forbids them.
				Dim bResult As Boolean = True

				If (CountryCodeString.Length > 0) Then
					Dim oDetail As ICustomerAddressDetail = Me.GetAddressDetail
					If (oDetail IsNot Nothing) Then
						With oDetail
							'FIX FOR CALNENIX-422 - Do not allow edits in AOM during BLANK customer estimate
							If .AddressTypeCodeString = "BLANK" Then
								bResult = False
							ElseIf (.CompanyMasterCustomer.Length > 0) Then 'Company edit, allow changes
								bResult = True
							ElseIf (.Address.MasterCustomerId <> .MasterCustomerId) Then
								'Can happen when this customer is a company and
								'the person that was on this address has been removed
								'from the organization.
								bResult = False
							End If
						End With
					End If

					' bResult only becomes False inside the detail block above, so oDetail is not
					' Nothing here. One assert passes a condition that is True for non-BLANK
					' details; the other always passes False.
					If Not bResult Then
						AddressEditsNotAllowedIssue.Assert(Not Utilities.StringsEqual(oDetail.AddressTypeCodeString, "BLANK"), Me.ValidationIssues, Me)
						AddressEditsNotAllowedIssue.Assert(False, Me.ValidationIssues, Me)
					End If
				End If

				Return bResult

			End Get
		End Property

		Public Overrides ReadOnly Property DPVFootnote() As String
			Get
				' The code is read as two-character footnote codes, each looked up in the
				' "CUS"/"DPVFOOTNOTE" application codes.
				Dim sDPVFT As String = DPVFootnoteCode
				Dim sCode As String = String.Empty
				Dim oAppCode As API.ApplicationInfo.IApplicationCode
				Dim oAppCodes As API.ApplicationInfo.IApplicationCodes

				' The text is rebuilt only while the cache is empty. If no description is found,
				' the lookup runs again on each read.
				If _DPVFootnote.Length = 0 Then

					If sDPVFT.Length = 2 Then
						_DPVFootnote = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "DPVFOOTNOTE", sDPVFT).Description
					Else
						oAppCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "DPVFOOTNOTE")
						' Pairs are consumed two characters at a time and joined with "; ", so the
						' code is expected to have an even length. Unknown pairs add only the
						' separator: with "AA" and "BB" known, "AAXXBB" gives "descA; ; descB". An
						' empty code yields an empty string.
						Do While sDPVFT.Length > 0
							If (_DPVFootnote.Length > 0) Then
								_DPVFootnote = _DPVFootnote & "; "
							End If
							sCode = sDPVFT.Substring(0, 2)
							oAppCode = CType(oAppCodes.FindObject("Code", sCode), API.ApplicationInfo.IApplicationCode)
							If (oAppCode IsNot Nothing) Then
								_DPVFootnote = _DPVFootnote & oAppCode.Description
							End If
							sDPVFT = sDPVFT.Substring(2)
						Loop
					End If

				End If

				Return _DPVFootnote
			End Get
		End Property

		Public Overrides Property IsAddressValidated() As Boolean
			Get
				Return _IsAddressValidated
			End Get
			Set(ByVal value As Boolean)
				_IsAddressValidated = value
			End Set
		End Property

		Public Overrides Property IsAddressValidationAutoRespond() As Boolean
			Get
				Return _IsAddressValidationAutoRespond
			End Get
			Set(ByVal value As Boolean)
				_IsAddressValidationAutoRespond = value
			End Set
		End Property

		Public Overrides ReadOnly Property AddressChangeDate() As Date
			Get
				' An unset Date equals Nothing, so an address that was never changed reports its
				' AddedOn date.
				If ChangedOn = Nothing Then
					Return AddedOn
				Else
					Return ChangedOn
				End If
			End Get
		End Property

		Public Overrides Property CanAddressFieldsBeMarkedRequired() As Boolean
			Get
				Return _CanAddressFieldsBeMarkedRequired
			End Get
			Set(value As Boolean)
				_CanAddressFieldsBeMarkedRequired = value
			End Set
		End Property

		Public Overrides ReadOnly Property CustomerAddressStructuresAll() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures
			Get
				Return CachedApplicationData.ApplicationDataCache.CustomerAddressStructuresAll
			End Get
		End Property

		''' <summary>
		''' Calls the configured validation service for a non-BLANK address that has a detail,
		''' records the result as an AddressValidationIssue, and applies the response once that
		''' issue has been answered or auto-respond is set. If it has not, the issue is downgraded
		''' to a warning and the postal data is cleared. Returns the service response, or Nothing
		''' when validation is not configured or is skipped.
		''' </summary>
		Public Overrides Function ValidateAddress() As Server.CDQP.Messages.ValidateAddressResponse

			Dim strKey As String = ""
			Dim strCustAddressKey As String = ""
			Dim strCountryCodeAddressInterface As String = ""
			Dim DetailObject As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
			Dim oCustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing
			Dim oValidateAddressResponse As Server.CDQP.Messages.ValidateAddressResponse = Nothing
			Dim oCustAddressInterfaceIssue As CALNENIX.API.Core.Validation.IIssue

			' Any GroupOneValidation value other than "false" counts as enabled. Even when that
			' check or the country check fails, validation continues if the user-defined validator
			' service is enabled.
			If Settings.GetStringValue("ThirdPartyInterfaces", "GroupOneValidation", "Enabled").ToLower = "false" OrElse Not AddressInterfaceCheck(CountryCodeString) Then
				If Settings.GetStringValue("ThirdPartyInterfaces", "UserDefinedAddressValidatorService", "Enabled").ToLower <> "true" Then Return Nothing
			End If

			'lets look up the detailobject when its invoked from the Customer
			If Not Me.RootObject Is Nothing AndAlso TypeOf (Me.RootObject) Is CALNENIX.API.CustomerInfo.ICustomer Then
				' The detail is located only when the root object is a customer, by the same three
				' keys GetAddressDetail uses. Without it nothing below runs and Nothing is
				' returned.
				oCustomer = CType(Me.RootObject, CALNENIX.API.CustomerInfo.ICustomer)
				'get the child collection our parent root object
				Dim search As New ListDictionary()
				With search
					.Add("MasterCustomerId", Me.MasterCustomerId)
					.Add("SubCustomerId", Me.SubCustomerId)
					.Add("CustomerAddressId", Me.CustomerAddressId)
				End With
				DetailObject = CType(oCustomer.AddressDetails.FindObject(search), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			End If

			'when address is not blank, then we can validate it. when it is blank don't bother 
			'vc235 was displaying -bad- on hot a.o.m unecessarily.
			If Not (DetailObject Is Nothing) AndAlso DetailObject.AddressTypeCodeString <> "BLANK" Then
				' The organization's default country is passed to the standard validation manager;
				' the user-defined validator receives the point-in-polygon settings from App
				' instead.
				strCountryCodeAddressInterface = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString
				'CE-28768 changes - If the usedefined address validator service is enabled 
				'then rather than using the CDQP/ADSS validation mechanism use the user defined validator service for address validation and obtain the response
				If Settings.GetStringValue("ThirdPartyInterfaces", "UserDefinedAddressValidatorService", "Enabled").ToLower() = "true" Then

					oValidateAddressResponse = ThirdPartyInterfaces.CDQP.UserDefinedAddressValidationManger.GetValidatedAddressFromUserDefinedValidator(Me.Address1, Me.Address2, Me.Address3, Me.Address4, _
																																  Me.City, Me.State, Me.CountryCodeString, Me.PostalCode, DetailObject.CompanyName,
																																  App.ApplicationRuntimeParameters.UserDefinedAddressValidationServicePointInPolygonAttributes,
																																  App.ApplicationRuntimeParameters.UserDefinedAddressValidationServicePointInPolygonDbName,
																																  App.ApplicationRuntimeParameters.UserDefinedAddressValidationServiceName)

				Else

					oValidateAddressResponse = ThirdPartyInterfaces.CDQP.ValidateAddressManager.ValidateAddress(strCountryCodeAddressInterface, _
																																				DetailObject.CompanyName,
																																			 Me.Address1, Me.Address2, Me.Address3, Me.Address4 _
																																			, Me.City, Me.State, Me.PostalCode, Me.CountryCodeString)
				End If


				' A response with empty Status and StatusCode counts as a clean validation.
				' Otherwise an issue is added only when the linked address's country has an
				' address interface.
				If String.IsNullOrEmpty(oValidateAddressResponse.Status) AndAlso
					 String.IsNullOrEmpty(oValidateAddressResponse.StatusCode) Then
					AddressValidationIssue.Add(Me, Me.UniqueKey, Me.CustomerAddressId, "No Errors. Continue?", "Address has been validated. ", oValidateAddressResponse)

				ElseIf AddressInterfaceCheck(DetailObject.Address.CountryCodeString) Then
					AddressValidationIssue.Add(Me, Me.UniqueKey, Me.CustomerAddressId, String.Concat(oValidateAddressResponse.StatusDescription, ". Continue?"), "Address cannot be validated. ", oValidateAddressResponse)
				End If

				strKey = AddressValidationIssue.GetKey(Me, CStr(Me.CustomerAddressId))

				' The issue is looked up under the same key that Validate removed earlier, so it
				' is the one just added.
				oCustAddressInterfaceIssue = ValidationIssues(strKey)

				If Not oCustAddressInterfaceIssue Is Nothing Then

					' The response is applied only after the user has answered the issue or
					' auto-respond is on. Otherwise control falls through to the downgrade and
					' reset below.
					If oCustAddressInterfaceIssue.Responded OrElse Me._IsAddressValidationAutoRespond Then

						If Not oValidateAddressResponse Is Nothing Then
							With oValidateAddressResponse
								' The postal details are copied whether the address is accepted,
								' fixed by the user or rejected. Empty values become empty codes.
								Me.PostalCarrierRoute = .USA_PostalCarrierRoute
								Me.CongressionalDistrict = .USA_CongressionalDistrict

								Me.FIPSCountyNumber = .USA_FIPSCountyNumber
								If Not String.IsNullOrEmpty(.USA_DPV) Then
									Me.DPVStatusCode.Code = .USA_DPV
								Else
									Me.DPVStatusCode.Code = ""
								End If
								Me.DPVFootnoteCode = .USA_DPVFootnote
								If Not String.IsNullOrEmpty(.USA_DPVCMRACode) Then
									Me.DPVCMRACode.Code = .USA_DPVCMRACode
								Else
									Me.DPVCMRACode.Code = ""
								End If
								If Not String.IsNullOrEmpty(.USA_DPV_NoStat) Then
									Me.DPVMailCanBeDeliveredFlag = .USA_DPV_NoStat
								Else
									Me.DPVMailCanBeDeliveredFlag = ""
								End If
								If Not String.IsNullOrEmpty(.USA_DPV_VACANT) Then
									Me.DPVVacantFlag = .USA_DPV_VACANT
								Else
									Me.DPVVacantFlag = ""
								End If
								If Not String.IsNullOrEmpty(.RDI) Then
									Me.RDICode.Code = .RDI
								Else
									Me.RDICode.Code = ""
								End If
								If Not String.IsNullOrEmpty(.PostalBarCode) Then
									Me.PostalDeliveryPoint = .PostalBarCode
								Else
									Me.PostalDeliveryPoint = ""
								End If

								PostalErrorCode.Code = ""

								' Only the user-defined service supplies coordinates and extra
								' column values. Its first comma-separated value becomes the
								' congressional district, and any later values are ignored.
								If Not oValidateAddressResponse Is Nothing AndAlso TypeOf oValidateAddressResponse Is Server.CDQP.Messages.UserDefinedAddressValidationResponse Then
									' we need to set the latitute and longitude after the BLL validate
									Me.Longitude = CType(oValidateAddressResponse, Server.CDQP.Messages.UserDefinedAddressValidationResponse).Longitude
									Me.Latitude = CType(oValidateAddressResponse, Server.CDQP.Messages.UserDefinedAddressValidationResponse).Latitude

									Dim str As String = CType(oValidateAddressResponse, Server.CDQP.Messages.UserDefinedAddressValidationResponse).UserNeededColumnValues
									Dim columnValueIndexCounter As Short
									If (Not String.IsNullOrWhiteSpace(str)) Then
										Dim userNeedColumnValue As String
										For Each userNeedColumnValue In str.Split(","c)
											columnValueIndexCounter = columnValueIndexCounter + 1S
											Select Case columnValueIndexCounter

												Case 1
													Me.CongressionalDistrict = userNeedColumnValue

											End Select
										Next
									End If
								End If
							End With
						End If

						' The service's address is accepted when the user chose "system", or when
						' auto-respond is on and the response was clean. The detail becomes "GOOD"
						' unless it is already "BAD" with ManualBadStatusFlag set.
						If CType(oCustAddressInterfaceIssue, AddressValidationIssue).UserSelectionMade.ToLower = "system" OrElse
								(Me._IsAddressValidationAutoRespond AndAlso
								String.IsNullOrEmpty(oValidateAddressResponse.Status) AndAlso
								String.IsNullOrEmpty(oValidateAddressResponse.StatusCode)) Then
							'' new address validation service and if we are auto validating the address, we need to make the handling
							'' in such a way that it works for both the cases
							'' New MSI service - Response not empty - Use response to set the vales like geocoding etc.
							'' Old CDQP Service - Response empty - use address values to set the address

							'Accept all changes
							If (Not Utilities.StringsEqual(DetailObject.AddressStatusCode.Code, "BAD")) OrElse _
									((Utilities.StringsEqual(DetailObject.AddressStatusCode.Code, "BAD")) AndAlso (Not DetailObject.ManualBadStatusFlag)) Then
								DetailObject.AddressStatusCode.Code = "GOOD"
							End If
							PostalOverrideCode.Code = ""

							With oValidateAddressResponse
								' These assignments go through the overridden setters, which run
								' their own edit and validity checks and rebuild the formatting.
								' That clears the validated flag, which is set again after the
								' branch.
								Me.Address1 = .AddressLine1
								Me.Address2 = .AddressLine2
								Me.Address3 = .AddressLine3
								Me.Address4 = .AddressLine4
								Me.City = .City
								Me.State = .StateProvince
								Me.County = .USA_County
								Me.PostalCode = .PostalCode
								Me.ValidatedBy = CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).AddressInterface.Code
								Me.ValidatedOn = .ValidatedDate
							End With

						ElseIf CType(oCustAddressInterfaceIssue, AddressValidationIssue).UserSelectionMade.ToLower = "user" Then
							'User pressed the fix button so lets update the address accordingly...
							If CType(oCustAddressInterfaceIssue, AddressValidationIssue).UserMakeDeliverable = "Y" Then
								' When the user marks the address deliverable, the error is
								' cleared, the user's override code is stored, and the current
								' user and time are recorded as the validator. Otherwise the
								' response's status code is kept and the detail is set to "BAD".
								Me.PostalErrorCode.Code = ""

								If Not String.IsNullOrEmpty(CType(oCustAddressInterfaceIssue, AddressValidationIssue).UserOverrideCode) Then
									Me.PostalOverrideCode.Code = CType(oCustAddressInterfaceIssue, AddressValidationIssue).UserOverrideCode
								Else
									Me.PostalOverrideCode.Code = ""
								End If

								Me.ValidatedBy = App.Context.UserId
								Me.ValidatedOn = System.DateTime.Now
								If (Not Utilities.StringsEqual(DetailObject.AddressStatusCode.Code, "BAD")) OrElse _
												((Utilities.StringsEqual(DetailObject.AddressStatusCode.Code, "BAD")) AndAlso (Not DetailObject.ManualBadStatusFlag)) Then
									DetailObject.AddressStatusCode.Code = "GOOD"
								End If

							Else
								If (Not String.IsNullOrEmpty(oValidateAddressResponse.StatusCode)) Then
									Me.PostalErrorCode.Code = oValidateAddressResponse.StatusCode
								End If

								Me.PostalOverrideCode.Code = ""
								DetailObject.AddressStatusCode.Code = "BAD"
							End If
						ElseIf (Me._IsAddressValidationAutoRespond) AndAlso Not oValidateAddressResponse.StatusCode = "" Then
							'New MSI service returned Error which we need to convert to Warning
							oCustAddressInterfaceIssue.Severity = Validation.IssueSeverityEnum.Warning
							' An error from an auto-responded call is turned into a warning, and
							' its responses are cleared.
							oCustAddressInterfaceIssue.Message = String.Format("{0} : {1}", "Address could not be validated or was cancelled", oValidateAddressResponse.StatusDescription)

							oCustAddressInterfaceIssue.Responses.Clear()
						End If

						'if the validationissue kept its original severity and was not turned into a warning
						'then the address is good and validated so set the private field
						'validated address flag to true.
						If (oCustAddressInterfaceIssue.Severity = Validation.IssueSeverityEnum.Error) Then
							' An issue that stayed at Error severity counts as a completed
							' validation, so Validate will not call the service again until a
							' field changes.
							Me.IsAddressValidated() = True
						End If
						Return oValidateAddressResponse
					End If
				End If

				'CALNENIX-6435 & vc-235- if we didn't respond then the address is bad
				'and we need to reset the data returned by the validate
				If Not oCustAddressInterfaceIssue Is Nothing Then
					' An unanswered issue becomes a warning that includes the service's status
					' description when there is one, and its responses are removed.
					If Not oCustAddressInterfaceIssue.Responded Then
						oCustAddressInterfaceIssue.Severity = Validation.IssueSeverityEnum.Warning
						If String.IsNullOrEmpty(oValidateAddressResponse.Status) AndAlso
								   String.IsNullOrEmpty(oValidateAddressResponse.StatusCode) Then
							oCustAddressInterfaceIssue.Message = "Address could not be validated or was cancelled."
						Else
							oCustAddressInterfaceIssue.Message = String.Format("{0} : {1}", "Address could not be validated or was cancelled", oValidateAddressResponse.StatusDescription)
						End If
						oCustAddressInterfaceIssue.Responses.Clear()
					End If
				End If

				'this wipes out the data that had just been retrieved and resets it to defaults
				Me.PostalCarrierRoute = ""
				' This reset also runs when no issue was found under the key, so postal data is
				' kept only when the response was applied above.
				Me.CongressionalDistrict = ""
				Me.FIPSCountyNumber = 0
				Me.DPVStatusCode.Code = ""
				Me.DPVFootnoteCode = ""
				Me.DPVCMRACode.Code = ""
				Me.DPVMailCanBeDeliveredFlag = ""
				Me.DPVVacantFlag = ""
				Me.RDICode.Code = ""
			End If

			Return oValidateAddressResponse

		End Function

		''' <summary>
		''' Returns True for a country missing from the cache. Returns False only when a cached
		''' country's interface string is empty or "NONE".
		''' </summary>
		Public Function AddressInterfaceCheck(ByVal CountryCode As String) As Boolean

			If CachedApplicationData.ApplicationDataCache.Country(CountryCode) IsNot Nothing Then
				If String.IsNullOrEmpty(CachedApplicationData.ApplicationDataCache.Country(CountryCode).AddressInterfaceString) OrElse _
				Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.Country(CountryCode).AddressInterfaceString.ToUpper, "NONE") Then
					Return False
				End If
			End If
			Return True
		End Function

		''' <summary>
		''' Geocodes a non-BLANK address through the US geocoding manager, using the detail found by
		''' the same key search as ValidateAddress. Without that detail, it returns Nothing and
		''' leaves the coordinates unchanged.
		''' </summary>
		Public Overrides Function GeoCodeAdddress() As Server.CDQP.Messages.GeoCodeAddressResponse
			Dim oCustomerAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
			Dim oCustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing
			Dim oGeoCodeAddressResponse As Server.CDQP.Messages.GeoCodeAddressResponse = Nothing

			If Not Me.RootObject Is Nothing AndAlso TypeOf (Me.RootObject) Is CALNENIX.API.CustomerInfo.ICustomer Then
				oCustomer = CType(Me.RootObject, CALNENIX.API.CustomerInfo.ICustomer)
				'get the child collection our parent root object
				Dim search As New ListDictionary()
				With search
					.Add("MasterCustomerId", Me.MasterCustomerId)
					.Add("SubCustomerId", Me.SubCustomerId)
					.Add("CustomerAddressId", Me.CustomerAddressId)
				End With
				oCustomerAddressDetail = CType(oCustomer.AddressDetails.FindObject(search), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			End If

			If Not oCustomerAddressDetail Is Nothing AndAlso oCustomerAddressDetail.AddressTypeCodeString <> "BLANK" Then
				oGeoCodeAddressResponse = ThirdPartyInterfaces.CDQP.GeoCodingAddressManager.GeoCodeUSAddress(Me.Address1, Me.Address2, Me.Address3, Me.Address4, _
																											 Me.City, Me.State, Me.PostalCode, _
																											 oCustomerAddressDetail.CompanyName)

				' Coordinates are copied only from a clean response (empty Status and StatusCode).
				' Any other result, including Nothing, zeroes them.
				If Not oGeoCodeAddressResponse Is Nothing AndAlso String.IsNullOrEmpty(oGeoCodeAddressResponse.Status) AndAlso String.IsNullOrEmpty(oGeoCodeAddressResponse.StatusCode) Then
					With oGeoCodeAddressResponse
						Me.Latitude = .Latitude
						Me.Longitude = .Longitude
					End With
				Else
					Me.Latitude = Decimal.Zero
					Me.Longitude = Decimal.Zero
				End If
			End If

			Return oGeoCodeAddressResponse
		End Function

#End Region

	End Class

End Namespace
