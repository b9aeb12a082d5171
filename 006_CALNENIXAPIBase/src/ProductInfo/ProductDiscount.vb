' Represents a product discount rule and adds field-interaction rules on top of a generated base
' class. Setters keep exclusive pairs consistent (flat amount or percentage, order-level or manual
' override), restore customer or product codes that fail a lookup, and keep the effective date
' range ordered. The manual flag switches the whole schema between an editable layout and a
' cleared, read-only one. BuildRow prepares new rows, and OnFillComplete rebuilds the same
' read-only state after a load. Validate first checks whether order details use the discount, then
' runs the setup checks, the base validation and a purchasing group lookup.
Imports System.Runtime.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo
	<Global.System.[Serializable](), System.ComponentModel.Bindable(True)> _
	Public Class ProductDiscount
		Inherits CALNENIX.API.Generated.ProductInfo.ProductDiscount
		Private _MemberProductDescription As String
		''' <summary>
		''' Per-instance cache for the organization unit's default bill/ship code; the flag records
		''' that the lookup ran, so an empty result is not fetched again.
		''' </summary>
		Private _DefaultPurchasingGroupBillShipCode As String = String.Empty
		Private _DefaultPurchasingGroupBillShipCodeFetched As Boolean

		''' <summary>
		''' Deserialization constructor; the base class restores all state.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#Region "NEW"

		Public Sub New()

			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region


#Region "Manual Flag"

		''' <summary>
		''' The base value is stored first, so the issue assert and the layout switch both see the
		''' new flag. True clears and locks every property outside the manual list; false unlocks
		''' them again.
		''' </summary>
		Public Overrides Property ManualFlag() As Boolean
			Get
				Return MyBase.ManualFlag
			End Get
			Set(ByVal value As Boolean)
				MyBase.ManualFlag = value

				If Me.Details.Count > 0 Then
					DeleteDiscountOnSpecificProductIssue.Assert(value, Me)
				End If
				If (value = True) Then
					SetManualDiscount()
				Else
					SetAutomaticDiscount()
				End If
			End Set
		End Property

#End Region

#Region "Discount Amount"

		''' <summary>
		''' The old flag is still in the base when the other amount is zeroed, and each amount
		''' setter only writes in its own mode. Going from percentage (15) to flat therefore resets
		''' the percentage to 0 before the flag flips, and going from flat to percentage zeroes the
		''' flat amount the same way.
		''' </summary>
		Public Overrides Property FlatAmountFlag() As Boolean
			Get
				Return MyBase.FlatAmountFlag
			End Get
			Set(ByVal value As Boolean)
				If value = True Then
					Me.DiscountPercentage = 0
					Me.ReadOnly("FlatDiscountAmount") = False
					Me.ReadOnly("DiscountPercentage") = True
					Me.Required("FlatDiscountAmount") = True
					Me.Required("DiscountPercentage") = False
				Else
					Me.FlatDiscountAmount = 0
					Me.ReadOnly("FlatDiscountAmount") = True
					Me.ReadOnly("DiscountPercentage") = False
					Me.Required("FlatDiscountAmount") = False
					Me.Required("DiscountPercentage") = True
				End If
				MyBase.FlatAmountFlag = value
			End Set
		End Property

		''' <summary>
		''' Writes are silently ignored unless the discount is in flat-amount mode.
		''' </summary>
		Public Overrides Property FlatDiscountAmount() As Decimal
			Get
				Return MyBase.FlatDiscountAmount
			End Get
			Set(ByVal value As Decimal)
				If Me.FlatAmountFlag = True Then
					MyBase.FlatDiscountAmount = value
				End If
			End Set
		End Property

		''' <summary>
		''' Accepts only 0 to 100 inclusive and only in percentage mode: 100 is stored, while 150 or
		''' -5 is dropped without any issue.
		''' </summary>
		Public Overrides Property DiscountPercentage() As Decimal
			Get
				Return MyBase.DiscountPercentage
			End Get
			Set(ByVal value As Decimal)
				If Me.FlatAmountFlag = False AndAlso value >= 0 AndAlso value <= 100 Then
					MyBase.DiscountPercentage = value
				End If
			End Set
		End Property

#End Region

#Region "Product Info"

		''' <summary>
		''' Runs only when a member organization unit is set. Clearing a code that was set (for
		''' example "ABC" to "") also blanks the parent product and description. Any other change is
		''' checked by IsMemberProductValid, which raises its own issues, and the previous code is
		''' restored if the check fails.
		''' </summary>
		Public Overrides Property MemberProductCode() As String
			Get
				Return MyBase.MemberProductCode
			End Get
			Set(ByVal value As String)
				Dim PrevProductCode As String = MyBase.MemberProductCode
				MyBase.MemberProductCode = value

				If Me.MemberOrganizationUnitIdString.Length > 0 Then
					If PrevProductCode.Length > 0 AndAlso value.Length = 0 Then
						Me.ParentProduct = ""
						Me.MemberProductDescription = ""
					Else
						If Not Me.IsMemberProductValid Then
							'Valid Product was not entered, so revert back to original code
							MyBase.MemberProductCode = PrevProductCode
						End If
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' A rate code is ignored until a subsystem has been chosen.
		''' </summary>
		Public Overrides Property RateCode() As ICode
			Get
				Return MyBase.RateCode
			End Get
			Set(ByVal value As ICode)
				If SubsystemString.Length > 0 Then
					MyBase.RateCode = value
				End If
			End Set
		End Property
#End Region

#Region "Master CustomerInfo"
		''' <summary>
		''' The sub-customer id is reset first because it belongs to the old master id. For a
		''' non-empty id, the Customer child is marked unfilled so DiscountCustomer reloads for that
		''' id. A missing or inactive customer restores the previous master id, but the sub id stays
		''' 0. An empty id is accepted unchecked.
		''' </summary>
		Public Overrides Property MasterCustomerId() As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal value As String)
				Dim PrevCustId As String = MyBase.MasterCustomerId
				MyBase.SubCustomerId = 0
				MyBase.MasterCustomerId = value

				If value.Length > 0 Then
					Me.RefreshChildObject("Customer")
					If Me.DiscountCustomer Is Nothing Then
						MyBase.MasterCustomerId = PrevCustId
					Else
						If Me.DiscountCustomer.IsCustomerActive = False Then
							MyBase.MasterCustomerId = PrevCustId
						End If
					End If
				End If

			End Set
		End Property

		''' <summary>
		''' Checked only when a master id is set and the value is positive, using the same
		''' reload-and-restore pattern as MasterCustomerId.
		''' </summary>
		Public Overrides Property SubCustomerId() As Integer
			Get
				Return MyBase.SubCustomerId
			End Get
			Set(ByVal value As Integer)
				Dim PrevSubCustId As String = MyBase.SubCustomerId

				MyBase.SubCustomerId = value

				If Me.MasterCustomerId.Length > 0 AndAlso value > 0 Then
					Me.RefreshChildObject("Customer")
					If Me.DiscountCustomer Is Nothing Then
						MyBase.SubCustomerId = PrevSubCustId
					Else
						If Me.DiscountCustomer.IsCustomerActive = False Then
							MyBase.SubCustomerId = PrevSubCustId
						End If
					End If
				End If

			End Set
		End Property

#End Region


#Region "Subsystem Related"
		Public Overrides Property Subsystem() As ICode
			Get
				Return MyBase.Subsystem
			End Get
			Set(ByVal value As ICode)
				MyBase.Subsystem = value
			End Set
		End Property

		''' <summary>
		''' Like RateCode, ignored until a subsystem is set.
		''' </summary>
		Public Overrides Property ProductClassCode() As ICode
			Get
				Return MyBase.ProductClassCode
			End Get
			Set(ByVal value As ICode)
				If SubsystemString.Length > 0 Then
					MyBase.ProductClassCode = value
				End If
			End Set
		End Property
#End Region

#Region "Dates"
		''' <summary>
		''' An unset end date is Date.MinValue, so setting any begin date also fills an empty end
		''' date with it. A begin date moved past a set end date pulls the end date forward through
		''' its setter.
		''' </summary>
		Public Overrides Property EffectiveBeginDate() As Date
			Get
				Return MyBase.EffectiveBeginDate
			End Get
			Set(ByVal value As Date)
				MyBase.EffectiveBeginDate = value
				If value <> Nothing Then
					If EffectiveBeginDate > EffectiveEndDate Then
						EffectiveEndDate = EffectiveBeginDate
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' An end date earlier than the begin date is replaced by the begin date, so the range is
		''' never stored inverted. Setting Nothing skips the check and clears the end date.
		''' </summary>
		Public Overrides Property EffectiveEndDate() As Date
			Get
				Return MyBase.EffectiveEndDate
			End Get
			Set(ByVal value As Date)
				MyBase.EffectiveEndDate = value
				If value <> Nothing Then
					If EffectiveEndDate < EffectiveBeginDate Then
						MyBase.EffectiveEndDate = EffectiveBeginDate
					End If
				End If
			End Set
		End Property
#End Region

#Region "Order Level Flag"
		''' <summary>
		''' Order-level and manual override exclude each other. Setting one true clears the other
		''' through MyBase, so the other setter does not run, and locks it; setting it false unlocks
		''' the other.
		''' </summary>
		Public Overrides Property OrderLevelFlag() As Boolean
			Get
				Return MyBase.OrderLevelFlag
			End Get
			Set(ByVal value As Boolean)
				If value = True Then
					MyBase.ManualOverrideFlag = False
					Me.ReadOnly("ManualOverrideFlag") = True
				Else
					Me.ReadOnly("ManualOverrideFlag") = False
				End If
				MyBase.OrderLevelFlag = value
			End Set
		End Property
#End Region

#Region "Manual Override Flag"
		Public Overrides Property ManualOverrideFlag() As Boolean
			Get
				Return MyBase.ManualOverrideFlag
			End Get
			Set(ByVal value As Boolean)
				If value = True Then
					MyBase.OrderLevelFlag = False
					Me.ReadOnly("OrderLevelFlag") = True
				Else
					Me.ReadOnly("OrderLevelFlag") = False
				End If
				MyBase.ManualOverrideFlag = value
			End Set
		End Property
#End Region

#Region "New Object Row"
		''' <summary>
		''' A new row gets the next number from the generator keyed on table and column. The
		''' customer class and status defaults are blanked, and the purchasing group and
		''' quantity-display locks are set the same way OnFillComplete sets them.
		''' </summary>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Me.ProductDiscountId = App.NextNumber("PRODUCT_DISCOUNT", "PRODUCT_DISCOUNT_ID")
			Me.CustomerClassCode.List.DefaultCode = ""
			Me.CustomerStatusCode.List.DefaultCode = ""
			Me.CustomerClassCode.Code = ""
			Me.CustomerStatusCode.Code = ""

			Me.ReadOnly("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length = 0)
			Me.Required("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length > 0)
			Me.ReadOnly("QuantityDiscountDisplayForOnlineCustomersFlag") = (Me.QuantityFrom = 0)
		End Sub

		''' <summary>
		''' Read once from the application data cache for the current organization and unit. Later
		''' changes to either id still return the first value read.
		''' </summary>
		Private ReadOnly Property DefaultPurchasingGroupBillShipCode As String
			Get
				If Not _DefaultPurchasingGroupBillShipCodeFetched Then
					_DefaultPurchasingGroupBillShipCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).DefaultPurchasingGroupBillShipCodeString
					_DefaultPurchasingGroupBillShipCodeFetched = True
				End If

				Return _DefaultPurchasingGroupBillShipCode
			End Get
		End Property

		''' <summary>
		''' Unlocks the bill/ship code, then fills the default only when organization, unit and
		''' purchasing group are all set; otherwise it clears the code. Callers reapply the lock
		''' afterwards.
		''' </summary>
		Private Sub SetPurchasingGroupBillShipCode()
			Me.ReadOnly("PurchasingGroupBillShipCode") = False
			If Me.OrganizationId.Length > 0 AndAlso Me.OrganizationUnitId.Length > 0 AndAlso Me.PurchasingGroup.Length > 0 Then
				Me.PurchasingGroupBillShipCodeString = Me.DefaultPurchasingGroupBillShipCode
			Else
				Me.PurchasingGroupBillShipCode.Code = String.Empty
			End If
		End Sub

#End Region

#Region "Validation"
		''' <summary>
		''' For a saved discount that order details already use, ValidateForAllowedChanges returns
		''' True when it finds a forbidden change. In that case the issue is asserted and no further
		''' validation runs.
		''' </summary>
		Public Overrides Sub Validate()
			Dim Result As Boolean = False
			If Not Me.IsNewObjectFlag AndAlso Me.IsDiscountUsed() Then
				Result = Me.ValidateForAllowedChanges()
				Call DiscountNoUpdateAllowedIssue.Assert(Result, Me)
				If Result Then
					Exit Sub  'Don't do validation
				End If
			End If

			If Me.IsSubsystemValid Then

			End If
			' A lower quantity bound with an open upper bound gets the schema maximum, for example
			' From 10 and To 0 becomes To = MaxValue.
			If Me.QuantityFrom > 0 AndAlso Me.QuantityTo = 0 Then
				Me.QuantityTo = CType(Me.Schema.Item("QuantityTo"), ILongValuePropertyInfo).MaxValue
			End If
			' Only the first failing setup check is reported, in this order. From 20 and To 10
			' gives "Quantity To"; a percentage of 0 outside flat and manual modes gives "Discount
			' Percentage". The key lets a passing run remove an earlier setup issue.
			Dim IssueKey As String = InvalidDiscountSetUpIssue.GetKey(Me)
			If Me.QuantityTo > 0 AndAlso Me.QuantityFrom > Me.QuantityTo Then
				ValidationIssues.Add(New InvalidDiscountSetUpIssue(Me, "Quantity To", Me.QuantityFrom))
			ElseIf DiscountPercentage = 0 AndAlso FlatAmountFlag = False AndAlso ManualFlag = False Then
				ValidationIssues.Add(New InvalidDiscountSetUpIssue(Me, "Discount Percentage", 0))
			ElseIf QuantityFrom = 0 AndAlso OrderLevelFlag AndAlso Not ManualFlag Then
				ValidationIssues.Add(New InvalidDiscountSetUpIssue(Me, "Quantity From", 0))
			ElseIf FlatDiscountAmount = 0 AndAlso FlatAmountFlag Then
				ValidationIssues.Add(New InvalidDiscountSetUpIssue(Me, "Flat Discount Amount", 0))
			Else
				If ValidationIssues.Contains(IssueKey) Then
					ValidationIssues.Remove(IssueKey)
				End If
				' Base validation runs only when the setup checks pass. The purchasing group issue
				' is then raised only when a group is named but has no row for this organization
				' and unit.
				MyBase.Validate()
				Dim LocalPurchasingGroupIssue As Integer = 0
				If PurchasingGroup.Length > 0 AndAlso Not Me.IsPurchasingGroupValid Then
					LocalPurchasingGroupIssue = 1
				End If
				InvalidPurchasingGroupIssue.Assert((LocalPurchasingGroupIssue = 1), Me)
			End If
		End Sub

		''' <summary>
		''' Existence query on ORDER_DETAIL for this discount id within the organization and unit; a
		''' failed query counts as unused.
		''' </summary>
		Private Function IsDiscountUsed() As Boolean
			Dim Result As Boolean = False
			Dim RequestObj As New ExistsRequest("ORDER_DETAIL")
			With RequestObj
				.Tables.Add("ORDER_DETAIL")
				.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_DISCOUNT_ID", "PRODUCT_DISCOUNT_ID", Me.ProductDiscountId)
				.QueryParameters.Add("ORDER_DETAIL", "ORG_ID", "ORG_ID", OrganizationId)
				.QueryParameters.Add("ORDER_DETAIL", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
			End With
			Dim QR As IQueryResult = App.Execute(RequestObj)
			If QR.Success Then
				Result = QR.DataSet.Tables(0).Rows.Count > 0
			End If
			Return Result
		End Function

		''' <summary>
		''' True means a forbidden change was found, and the loop stops at the first one.
		''' Description and ActiveFlag may always change. A set begin date may not differ from its
		''' original date. The end date may change unless the new value is set and earlier than
		''' today's server date. Any other changed property is forbidden.
		''' </summary>
		Private Function ValidateForAllowedChanges() As Boolean
			Dim Result As Boolean = False
			For Each ValProp As IValuePropertyInfo In Me.Schema.ValueProperties
				If Not StringInArr(ValProp.Name, New String() {"Description", "ActiveFlag"}) Then
					If StringsEqual(ValProp.Name, "EffectiveBeginDate") AndAlso Me.EffectiveBeginDate <> Nothing Then
						If Me.EffectiveBeginDate.Date <> CDate(GetOriginalPropertyValue("EffectiveBeginDate")) Then
							Result = True
							Exit For
						End If
					End If
					If Not StringsEqual(ValProp.Name, "EffectiveBeginDate") AndAlso Not StringsEqual(ValProp.Name, "EffectiveEndDate") AndAlso Me.IsPropertyValueChanged(ValProp.Name) Then
						Result = True
						Exit For
					End If
					If StringsEqual(ValProp.Name, "EffectiveEndDate") AndAlso Me.IsPropertyValueChanged(ValProp.Name) AndAlso Me.EffectiveEndDate <> Nothing Then
						If Me.EffectiveEndDate < App.ServerDateTime.Date Then
							Result = True
							Exit For
						End If
					End If
				End If
			Next
			Return Result
		End Function
#End Region

#Region "Set Read Only Properties For Manual Discount"
		''' <summary>
		''' Applies the manual or automatic layout. An updated object then calls AcceptChanges on
		''' its row, so values cleared by the manual layout become the row's current state instead
		''' of pending edits.
		''' </summary>
		Public Overrides Sub SetReadOnlyPropertiesForManualDiscount(ByVal ManualFlag As Boolean)
			If ManualFlag = True Then
				Me.SetManualDiscount()
			ElseIf ManualFlag = False Then
				Me.SetAutomaticDiscount()
			End If
			If Me.ObjectState = BusinessObjectState.Updated Then
				Me.SourceRow.AcceptChanges()
			End If
		End Sub
#End Region

#Region "Set Automatic/Manual Discount"
		''' <summary>
		''' Unlocks every value property except the four listed; their lock state is left to their
		''' own setters. The id is locked again for new and updated objects.
		''' </summary>
		Protected Sub SetAutomaticDiscount()
			Dim ValProp As IValuePropertyInfo
			For Each ValProp In Me.Schema.ValueProperties

				If Not StringInArr(ValProp.Name, New String() {"MemberParentProduct", "OrderLevelFlag", "ManualOverrideFlag", "QuantityDiscountDisplayForOnlineCustomersFlag"}) Then
					ValProp.IsReadOnly.OnInsert = False
					ValProp.IsReadOnly.OnUpdate = False
					Me.ReadOnly(ValProp.Name) = False
				End If
			Next
			If Me.ObjectState = BusinessObjectState.Updated OrElse Me.ObjectState = BusinessObjectState.[New] Then
				Me.ReadOnly("ProductDiscountId") = True
			End If
		End Sub

		''' <summary>
		''' Audit properties are skipped. Properties in the manual list stay editable, except the
		''' two exclusive flags, whose locks are left as they are. Every other value-type property
		''' is reset directly in the source row and made read-only.
		''' </summary>
		Protected Sub SetManualDiscount()
			Dim AuditProperty As String() = {"AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			Dim ManualDiscountProperty As String() = {"OrderLevelFlag", "EffectiveBeginDate", "EffectiveEndDate", "ManualFlag", "DiscountPercentage", "Description", "OrganizationId", "OrganizationUnitId", "ManualOverrideFlag", "FlatAmountFlag", "FlatDiscountAmount", "ActiveFlag", "ProductDiscountId"}

			Dim ValProp As IValuePropertyInfo
			For Each ValProp In Me.Schema.ValueProperties

				'Sets all other value properties readonly
				If Not StringInArr(ValProp.Name, AuditProperty) Then
					If StringInArr(ValProp.Name, ManualDiscountProperty) Then
						If Not StringInArr(ValProp.Name, New String() {"OrderLevelFlag", "ManualOverrideFlag"}) Then
							ValProp.IsReadOnly.OnInsert = False
							ValProp.IsReadOnly.OnUpdate = False
							Me.ReadOnly(ValProp.Name) = False
						End If
						If Me.ObjectState = BusinessObjectState.Updated OrElse Me.ObjectState = BusinessObjectState.[New] Then
							Me.ReadOnly("ProductDiscountId") = True
						End If
					Else
						'Sets all other value properties to null
						If ValProp.IsValueType Then
							' Strings and codes become "", dates become Date.MinValue, the online
							' display flag becomes False, and any other value type becomes 0.
							If TypeOf (ValProp) Is StringValuePropertyInfo OrElse TypeOf (ValProp) Is CodePropertyInfo Then
								ValProp.SetColumnValue(Me, Me.SourceRow, "")
							ElseIf TypeOf (ValProp) Is DateValuePropertyInfo Then
								ValProp.SetColumnValue(Me, Me.SourceRow, Date.MinValue)
							ElseIf StringsEqual(ValProp.Name, "QuantityDiscountDisplayForOnlineCustomersFlag") Then
								ValProp.SetColumnValue(Me, Me.SourceRow, False)
							ElseIf Not StringsEqual(ValProp.Name, "QuantityDiscountDisplayForOnlineCustomersFlag") Then
								ValProp.SetColumnValue(Me, Me.SourceRow, 0)
							End If
						End If

						' The display flag keeps its schema-level lock settings, so only the
						' instance lock set below applies to it.
						If Not StringsEqual(ValProp.Name, "QuantityDiscountDisplayForOnlineCustomersFlag") Then
							ValProp.IsReadOnly.OnInsert = True
							ValProp.IsReadOnly.OnUpdate = True
						End If

						Me.ReadOnly(ValProp.Name) = True
					End If
				End If

			Next
		End Sub

#End Region

#Region "Member Product Validation"
		''' <summary>
		''' Valid when no member unit or code is given. Otherwise it searches products by code in
		''' the business context's organization and unit that are available by today, valid and
		''' active. No match asserts InvalidProductIssue, more than one match adds an ambiguity
		''' issue, and an expiration date before today is also invalid. Both results carry side
		''' effects: issues are raised or cleared, and ParentProduct is written.
		''' </summary>
		Public Overrides ReadOnly Property IsMemberProductValid() As Boolean
			Get
				Dim ProdsCol As IProducts = CType(Me.GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), IProducts)

				If MemberOrganizationUnitIdString.Length = 0 OrElse MemberProductCode.Length = 0 Then
					Return True
				End If

				ProdsCol.SearchObject.Parameters.Add("ProductCode", MemberProductCode)
				ProdsCol.SearchObject.Parameters.Add("OrganizationId", Me.BusinessContext.OrgId)
				ProdsCol.SearchObject.Parameters.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
				ProdsCol.SearchObject.Parameters.Add("AvailableDate", QueryOperatorEnum.LessThenOrEquals, App.ServerDateTime.Date)
				ProdsCol.SearchObject.Parameters.Add("ValidFlag", "Y")
				ProdsCol.SearchObject.Parameters.Add("ProductStatusCode", "A")
				ProdsCol.SearchObject.Search()
				ProdsCol.SearchObject.FillTarget()
				Dim IssueKy As String

				'Now try to identify any data issues
				If ProdsCol.Count = 0 Then
					'The number of products with ValidFlag='Y' that match this ProductCode is zero, as well as ExpirationDate
					Call InvalidProductIssue.Assert(True, Me, Me.ProductCode)
					Return False

				Else
					' when we have check the produce code itself
					IssueKy = AmbigiousProductIssue.GetKey
					If ProdsCol.Count > 1 Then
						' The number of matching records is greater than one, therefore , ignore this
						Me.ValidationIssues.Add(New AmbigiousProductIssue(ProdsCol.Item(0).ProductCode))
						Return False
					Else
						If Me.ValidationIssues.Contains(IssueKy) Then
							Me.ValidationIssues.Remove(IssueKy)
						End If
					End If
				End If

				'expiration date has value
				If ProdsCol.Item(0).ExpirationDate <> Nothing Then
					If ProdsCol.Item(0).ExpirationDate < App.ServerDateTime.Date Then
						InvalidProductIssue.Assert(True, Me, ProdsCol.Item(0).ProductCode)
						Return False
					End If
				End If
				'update mermber parent product result by the query result
				Me.Schema.Item("ParentProduct").IsReadOnly.OnInsert = False
				Me.Schema.Item("ParentProduct").IsReadOnly.OnUpdate = False
				Me.ParentProduct = ProdsCol.Item(0).ParentProduct
				Me.Schema.Item("ParentProduct").IsReadOnly.OnInsert = True
				Me.Schema.Item("ParentProduct").IsReadOnly.OnUpdate = True
				Return True
			End Get
		End Property
#End Region

#Region "Subsystem Validation"
		Private ReadOnly Property IsSubSystemLicenced() As Boolean
			Get
				Return True
			End Get
		End Property


		''' <summary>
		''' A loaded product info's ShortName wins over the stored description, so the setter has no
		''' visible effect while product info is loaded.
		''' </summary>
		Public Overrides Property MemberProductDescription() As String
			Get
				If MyBase.MemberProductInfo IsNot Nothing Then
					Return MyBase.MemberProductInfo.ShortName
				Else
					Return MyBase.MemberProductDescription
				End If
			End Get
			Set(ByVal value As String)
				MyBase.MemberProductDescription = value
			End Set
		End Property

		''' <summary>
		''' Marks the named child unfilled so its next access reloads it; does nothing when the
		''' child is absent.
		''' </summary>
		Private Sub RefreshChildObject(ByVal ChildObjectName As String)
			If Me.Children(ChildObjectName) IsNot Nothing Then
				Me.Children(ChildObjectName).IsFilled = False
			End If
		End Sub

		''' <summary>
		''' An empty subsystem is invalid and raises no issue. Otherwise InStr searches the code
		''' list: "INV" is found, so the issue is cleared and the result is True, while "XYZ" is not
		''' found and asserts the issue.
		''' </summary>
		Public Overrides ReadOnly Property IsSubsystemValid() As Boolean
			Get
				If Me.SubsystemString.Length = 0 Then
					Return False
				End If
				Dim Substring As String = "MBR,INV,SUB,MTG,TRN,PCK,FND,ADV,XBT,CRT,MISC,FAC"
				If InStr(Substring, Me.SubsystemString) = 0 Then
					InvalidSubsystemIssue.Assert(True, Me, Me.SubsystemString)
					Return False
				Else
					If Not IsSubSystemLicenced Then
						InvalidSubsystemIssue.Assert(True, Me, Me.SubsystemString)
						Return False
					Else
						InvalidSubsystemIssue.Assert(False, Me, Me.SubsystemString)
						Return True
					End If
				End If

			End Get
		End Property

#End Region

#Region "Fill Complete"
		''' <summary>
		''' Notifications are off while state is rebuilt from the loaded values: the amount field
		''' locks, the manual or automatic layout, the lock between the two exclusive flags, and the
		''' id lock. The purchasing group and quantity-display locks are applied after notifications
		''' are turned back on.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			Me.DisableNotifyPropertyChange = True
			MyBase.OnFillComplete()

			If Me.FlatAmountFlag = True Then
				Me.ReadOnly("FlatDiscountAmount") = False
				Me.ReadOnly("DiscountPercentage") = True
				Me.DiscountPercentage = 0
			Else
				Me.ReadOnly("FlatDiscountAmount") = True
				Me.ReadOnly("DiscountPercentage") = False
				Me.FlatDiscountAmount = 0
			End If
			Me.SetReadOnlyPropertiesForManualDiscount(Me.ManualFlag)
			Me.ReadOnly("OrderLevelFlag") = Me.ManualOverrideFlag
			Me.ReadOnly("ManualOverrideFlag") = Me.OrderLevelFlag
			Me.ReadOnly("ProductDiscountId") = True
			Me.DisableNotifyPropertyChange = False
			Me.ReadOnly("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length = 0)
			Me.Required("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length > 0)
			Me.ReadOnly("QuantityDiscountDisplayForOnlineCustomersFlag") = (Me.QuantityFrom = 0)
		End Sub
#End Region

#Region "Purchasing Group Validation"
		''' <summary>
		''' Existence query for the purchasing group within the organization and unit; a failed
		''' query leaves the result False.
		''' </summary>
		Private Function IsPurchasingGroupValid() As Boolean
			Dim Result As Boolean
			Dim RequestObj As New ExistsRequest("ORD_PURCHASING_GROUP")
			With RequestObj
				.Tables.Add("ORD_PURCHASING_GROUP")
				.QueryParameters.Add("ORD_PURCHASING_GROUP", "PURCHASING_GROUP", "PURCHASING_GROUP", Me.PurchasingGroup)
				.QueryParameters.Add("ORD_PURCHASING_GROUP", "ORG_ID", "ORG_ID", OrganizationId)
				.QueryParameters.Add("ORD_PURCHASING_GROUP", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
			End With
			Dim QR As IQueryResult = App.Execute(RequestObj)
			If QR.Success Then
				Result = QR.DataSet.Tables(0).Rows.Count > 0
			End If
			Return Result
		End Function
#End Region

#Region "Quantity From"
		''' <summary>
		''' A zero lower bound clears and locks the online display flag, and the column is stored as
		''' null, so 0 and null mean the same. Any positive value unlocks the flag.
		''' </summary>
		Public Overrides Property QuantityFrom() As Long
			Get
				Return MyBase.QuantityFrom
			End Get
			Set(ByVal value As Long)
				MyBase.QuantityFrom = value
				If QuantityFrom = 0 Then
					Me.QuantityDiscountDisplayForOnlineCustomersFlag = False
				End If
				Me.ReadOnly("QuantityDiscountDisplayForOnlineCustomersFlag") = (Me.QuantityFrom = 0)
				If Me.QuantityFrom = 0 Then
					Me.SetNull("QuantityFrom")
				End If
			End Set
		End Property
#End Region

#Region "Quantity To"
		''' <summary>
		''' Zero is stored as null; Validate may later replace an open bound with the schema
		''' maximum.
		''' </summary>
		Public Overrides Property QuantityTo() As Long
			Get
				Return MyBase.QuantityTo
			End Get
			Set(ByVal value As Long)
				MyBase.QuantityTo = value
				If QuantityTo = 0 Then
					Me.SetNull("QuantityTo")
				End If
			End Set
		End Property
#End Region

#Region "Organization ID"
		''' <summary>
		''' Each of the three purchasing group keys reapplies the default bill/ship code and its
		''' lock whenever it changes.
		''' </summary>
		Public Overrides Property OrganizationId() As String
			Get
				Return MyBase.OrganizationId
			End Get
			Set(ByVal value As String)
				MyBase.OrganizationId = value
				Me.SetPurchasingGroupBillShipCode()
				Me.ReadOnly("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length = 0)

			End Set
		End Property

		Public Overrides Property OrganizationUnitId() As String
			Get
				Return MyBase.OrganizationUnitId
			End Get
			Set(ByVal value As String)
				MyBase.OrganizationUnitId = value
				Me.SetPurchasingGroupBillShipCode()
				Me.ReadOnly("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length = 0)
				Me.Required("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length > 0)
			End Set
		End Property
#End Region

#Region "Purchasing Group"
		''' <summary>
		''' Naming a group makes the bill/ship code editable and required; clearing it locks the
		''' code and empties it.
		''' </summary>
		Public Overrides Property PurchasingGroup() As String
			Get
				Return MyBase.PurchasingGroup
			End Get
			Set(ByVal value As String)
				MyBase.PurchasingGroup = value
				Me.SetPurchasingGroupBillShipCode()
				Me.ReadOnly("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length = 0)
				Me.Required("PurchasingGroupBillShipCode") = (Me.PurchasingGroup.Length > 0)
			End Set
		End Property
#End Region


	End Class
End Namespace
