' Provides a typed, bindable collection of application event detail records on top of
' BusinessObjectCollection. InitializeClass fills the base fields with the collection name, the
' namespace, and the concrete list and item types, which it resolves at runtime from their
' interfaces. InitializeSchema reads _ListInterface to name a Schema, maps every item property to
' a column of the APP_EVENT_DETAIL table, and registers that schema, so InitializeClass must run
' before it. The typed Item, Add, AddNew, CreateNew and Remove members cast between the
' IApplicationEventDetail interface and IBusinessObject and leave the storage work to the base.
' Fill(Long) replaces the filter with a single key condition before loading, and the shared
' PropertyDescriptors asks the resolved item type for its own descriptors through reflection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
	''' <summary>
	''' A collection of ApplicationEventDetail objects.  Inherits 
	''' <see cref="BusinessObjectCollection"/>
	''' .
	''' </summary>
	''' <remarks></remarks>
	<Serializable(), ListBindable(True), Description("A collection of ApplicationEventDetail objects."), Bindable(True)> _
	Public Class ApplicationEventDetails
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ApplicationInfo.IApplicationEventDetails

#Region " Constructors "
		''' <summary>
		''' Creates a new Class
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			' Builds an unnamed, unscoped collection; InitializeClass later gives it the default
			' name when Name is still empty.
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new Class for an organization and organization unit
		''' </summary>
		''' <param name="OrgId"></param>
		''' <param name="OrgUnitId"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Scopes the collection to an organization and unit through the base; the schema makes
			' both OrganizationId and OrganizationUnitId required 8-character uppercase columns.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new Class specifying a name and parent object
		''' </summary>
		''' <param name="Name"></param>
		''' <param name="ParentObject"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' A name passed here is kept, because InitializeClass only replaces an empty name.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Required for Serialization
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Hands the serialization info and streaming context straight to the base constructor;
			' this class declares no fields of its own that would need restoring here.
			MyBase.New(info, context)
		End Sub
#End Region	' Constructors

#Region " Class Initializer "
		''' <summary>
		''' Initializes the Class 
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeClass()
			' Only an empty name falls back to "ApplicationEventDetails", so a name from the
			' (Name, ParentObject) constructor survives initialization.
			If Me.Name.Length = 0 Then
				Me.Name = "ApplicationEventDetails"
			End If

			' Tags the collection as belonging to the ApplicationInfo namespace of the
			' enumeration.
			CALNENIXNamespace = NamespaceEnum.ApplicationInfo

			' The interface is fixed here, but the concrete list class comes from
			' Global.App.GetAPITypeForInterface at runtime, so the registered API type decides
			' which class is used. InitializeSchema later reads _ListInterface.FullName as the
			' schema name.
			_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventDetails)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)

			' The item type is resolved the same way; PropertyDescriptors below repeats this
			' lookup for the item interface, so both places depend on the same registration.
			_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventDetail)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub
#End Region	' Class Initializer

#Region " Public Properties "
		''' <summary>
		''' Returns the <see cref="CALNENIX.API.ApplicationInfo.IApplicationEventDetail" />
		''' object at the requested collection index.  No exceptions.
		''' </summary>
		''' <param name="nIndex">The integer index</param>
		''' <value>The index integer is between 0 and the collection Count-1.   
		''' Invalid values do not raise exceptions and simply return 
		''' <c>null</c>.</value>
		''' <remarks></remarks>
		Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventDetail
			Get
				' Both bounds are checked before reading, so an out-of-range index returns Nothing
				' instead of raising. For example, with 3 items, indexes 0 to 2 return an item,
				' while -1 or 3 return Nothing.
				If (nIndex >= 0 And nIndex < Me.Items.Count) Then
					' The base item is cast to the interface with CType, which raises
					' InvalidCastException if a stored object does not implement
					' IApplicationEventDetail.
					Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationEventDetail)
				End If
				Return Nothing
			End Get
		End Property
#End Region	' Public Properties

#Region " Public Methods "
		''' <summary>
		''' Loads this collection given the ApplicationEventDetailID property value.
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Overloads Sub Fill(ByVal ApplicationEventDetailId As Long)
			' Resetting first discards conditions left by an earlier Fill or by a caller, so the
			' load is narrowed only by the key. For example, Fill(42) leaves the single condition
			' ApplicationEventDetailId = "42".
			Me.Filter.Reset()
			' The key is passed as text because the filter takes string values; CStr of a Long
			' gives plain digits, such as "42".
			Me.Filter.Add("ApplicationEventDetailId", CStr(ApplicationEventDetailId))
			' The parameterless Fill does the load and reads the Filter just built, so this call
			' must come after the two filter steps.
			Me.Fill()
		End Sub

		''' <summary>
		''' Returns the position of the added item as Count - 1, which holds only when the base
		''' appends to the end. For example, adding to a collection of 2 items returns 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventDetail) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationEventDetails.Add
			MyBase.Add(CType(Item, Core.IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Casts whatever the base AddNew returns to the item interface, so callers get a typed
		''' item without casting it themselves.
		''' </summary>
		Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventDetail Implements CALNENIX.API.ApplicationInfo.IApplicationEventDetails.AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationEventDetail)
		End Function

		''' <summary>
		''' Unlike AddNew, this goes through BaseCreateNew and then marks the result as new with
		''' IsNewObjectFlag. Nothing in this method adds the object to the collection.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventDetail Implements CALNENIX.API.ApplicationInfo.IApplicationEventDetails.CreateNew
			Dim oNew As Core.IBusinessObject
			oNew = MyBase.BaseCreateNew()
			oNew.IsNewObjectFlag = True
			Return CType(oNew, CALNENIX.API.ApplicationInfo.IApplicationEventDetail)
		End Function

		''' <summary>
		''' Casts to IBusinessObject so that the base Remove overload, not this one, is chosen.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventDetail) Implements CALNENIX.API.ApplicationInfo.IApplicationEventDetails.Remove
			MyBase.Remove(CType(Item, Core.IBusinessObject))
		End Sub
#End Region	' Public Methods

#Region " Schema "
		''' <summary>
		''' Initializes the Schema
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeSchema()
			Dim oBVP As BooleanValuePropertyInfo
			Dim oSVP As StringValuePropertyInfo
			Dim oDVP As DateValuePropertyInfo
			Dim oLVP As LongValuePropertyInfo
			Dim oCP As CodePropertyInfo
			Dim oSVPcustomerId As StringValuePropertyInfo
			Dim oIVPsubCustomerId As IntegerValuePropertyInfo
			Dim oLVPvoucher As LongValuePropertyInfo

			' The schema is named after the full name of the list interface and maps to the
			' APP_EVENT_DETAIL table. Every property below is given AccessModifiers.NoUserUpdate.
			Dim oSchema As ISchema = New Schema
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Application Event Detail"
			oSchema.TableName = "APP_EVENT_DETAIL"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' ApplicationEventDetailId is the only property with a KeyPosition, so it alone forms
			' the key that Fill(Long) filters on. Its range runs from 0 to 999999999999, a
			' 12-digit bound shared by most NUMERIC_ID columns below.
			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ApplicationEventDetailId"
				.ColumnName = "APP_EVENT_DETAIL_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Event Detail ID"
				.Description = "This value property displays the event detail ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			' The organization and unit columns share the ORG TypeRef, the uppercase rule and an
			' 8-character limit, and both are required.
			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization"
				.Description = "This value property displays thhe organization ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "ORG"
			End With
			oSchema.Add(oSVP)

			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "ORG"
			End With
			oSchema.Add(oSVP)

			' Subsystem is required and is limited to 4 uppercase characters.
			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Subsystem"
				.Description = "This value property displays the subsystem."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 4
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			oSchema.Add(oSVP)

			' OrderNumber is optional. It is left-padded with '0' to a 10-character limit and
			' carries the PaddingPrefix "1"; how that prefix is applied is left to the property
			' info class.
			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.MaxLength = 10
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "ORDER_NO"
			End With
			oSchema.Add(oSVP)

			' The line number allows negative values from -999 to 999, while SubCustomerId below,
			' which uses the same SUB_SEQUENCE TypeRef, allows only 0 to 999.
			Dim oIVP As New IntegerValuePropertyInfo
			With oIVP
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Line"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oIVP)

			' The maximum length is read from the application runtime parameters when the schema
			' is built, so the limit follows that setting and not a constant. Padding is to the
			' left with '0', with an empty prefix.
			oSVPcustomerId = New StringValuePropertyInfo
			With oSVPcustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Ship-To ID"
				.Description = "This value property displays the ship-to customer ID."
				.IsValueType = True
				.MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(oSVPcustomerId)

			oIVPsubCustomerId = New IntegerValuePropertyInfo
			With oIVPsubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub ID"
				.Description = "This value property displays the ship-to subcustomer ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oIVPsubCustomerId)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			' VoucherNumber, ARTransactionNumber, CreditCardReqAnswerId and
			' TranscriptCustomerTranscriptId allow values from -999999999999 to 999999999999. The
			' other NUMERIC_ID columns start at 0.
			oLVPvoucher = New LongValuePropertyInfo
			With oLVPvoucher
				.Name = "VoucherNumber"
				.ColumnName = "VOUCHER_NO"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Voucher Number"
				.Description = "This value property displays the voucher number."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVPvoucher)

			' These foreign ID columns are all optional Int64 values on the NUMERIC_ID TypeRef,
			' each limited to 0 through 999999999999.
			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "CustomerAddressHistoryId"
				.ColumnName = "CUS_ADDRESS_HISTORY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Address History ID"
				.Description = "This value property displays the customer address history ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ReportingJobId"
				.ColumnName = "TRS_JOB_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Job"
				.Description = "This value property displays the reporting job ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ARTransactionNumber"
				.ColumnName = "FAR_TXN_NO"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "AR Txn Number"
				.Description = "This value property displays the AR transaction number."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "SubIssueFulfillmentId"
				.ColumnName = "SUB_ISSUE_FULFILLMENT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Issue Fulfillment ID"
				.Description = "This value property displays the subissue fulfillment ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "MarketingMailDetailId"
				.ColumnName = "MKT_MAIL_DETAIL_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Marketing Mail Detail ID"
				.Description = "This value property displays the marketing mail detail ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ExhibitionBoothRequestId"
				.ColumnName = "XBT_BOOTH_REQUEST_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Booth Request ID"
				.Description = "This value property displays the exhibition booth request ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "CustomerCommHistoryId"
				.ColumnName = "CUS_COMM_HISTORY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Communication History"
				.Description = "This value property displays the customer communication history ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			' The three flags are Boolean values on the YES_NO TypeRef, and none of them is marked
			' required.
			oBVP = New BooleanValuePropertyInfo
			With oBVP
				.Name = "ProcessedFlag"
				.ColumnName = "PROCESSED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Processed"
				.Description = "This value property allows for the setting of the Processed flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBVP)

			oBVP = New BooleanValuePropertyInfo
			With oBVP
				.Name = "ActivityCreatedFlag"
				.ColumnName = "ACTIVITY_CREATED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Activity Created"
				.Description = "This value property allows for the setting of the Activity Created flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBVP)

			oBVP = New BooleanValuePropertyInfo
			With oBVP
				.Name = "EmailCreatedFlag"
				.ColumnName = "EMAIL_CREATED_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Email Sent"
				.Description = "This value property allows for the setting of the Email Created flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oBVP)

			' Among the audit columns, only AddedBy is required. ChangedBy is optional, and both
			' are limited to 20 uppercase characters on the USER_ID TypeRef.
			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oSVP)

			' The audit dates and RegistrationDate use the lowercase "datetime" TypeRef, unlike
			' the uppercase references used elsewhere.
			oDVP = New DateValuePropertyInfo
			With oDVP
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDVP)

			oSVP = New StringValuePropertyInfo
			With oSVP
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oSVP)

			oDVP = New DateValuePropertyInfo
			With oDVP
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDVP)

			' ConcurrencyId has its own CONCURRENCY_ID TypeRef but the same 0 to 999999999999
			' range as the ID columns.
			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oLVP)

			oDVP = New DateValuePropertyInfo
			With oDVP
				.Name = "RegistrationDate"
				.ColumnName = "REGISTRATION_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Registration"
				.Description = "This value property displays the registration date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "CreditCardReqAnswerId"
				.ColumnName = "CCP_REQ_ANS_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Credit Card Req Answer ID"
				.Description = "This value property displays the credit card request answer ID."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			oLVP = New LongValuePropertyInfo
			With oLVP
				.Name = "TranscriptCustomerTranscriptId"
				.ColumnName = "TRN_CUS_TRANSCRIPT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Transcript ID"
				.Description = "This value property displays the transcript ID."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.NoUserUpdate
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oLVP)

			' The code properties are typed as AppCode, and each one carries a Subsystem parameter
			' of "APP" and a Type parameter that names its code list. EventCode is the only code
			' property marked required.
			oCP = New CodePropertyInfo
			With oCP
				.Name = "EventCode"
				.ColumnName = "EVENT_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Event"
				.Description = "This code property displays the Event code."
				.IsRequired = True
				.AccessModifier = AccessModifiers.NoUserUpdate
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "EVENT", False))
			End With
			oSchema.Add(oCP)

			' CertificationCode draws on the CERTIFICATION code type and is optional.
			oCP = New CodePropertyInfo
			With oCP
				.Name = "CertificationCode"
				.ColumnName = "CERTIFICATION_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Certification"
				.Description = "This code property displays the Certification code."
				.AccessModifier = AccessModifiers.NoUserUpdate
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "CERTIFICATION", False))
			End With
			oSchema.Add(oCP)

			' RequirementId is modelled as a code property, not a numeric ID, and draws on the
			' REQUIREMENT_ID code type.
			oCP = New CodePropertyInfo
			With oCP
				.Name = "RequirementId"
				.ColumnName = "REQUIREMENT_ID"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Requirement ID"
				.Description = "This code property displays the Requirement ID."
				.AccessModifier = AccessModifiers.NoUserUpdate
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New CodeParameter("Type", "REQUIREMENT_ID", False))
			End With
			oSchema.Add(oCP)

			' The schema is registered only after every property has been added, so later readers
			' of Schemas see the full column set.
			Schemas.Add(oSchema)
		End Sub
#End Region ' Schema

#Region " Property Descriptors "
		''' <summary>
		''' Provides a descriptor class for each property in this business object
		''' </summary>
		''' <remarks></remarks>
		Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim oType As Type
			Dim oMethod As Reflection.MethodInfo

			' Resolves the concrete item type, not the list type, so the descriptors describe the
			' properties of one event detail. This depends on the same interface registration as
			' InitializeClass.
			oType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventDetail))

			' First look for a PropertyDescriptors method in the actual API class object
			oMethod = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

			' With no such method, the descriptors fall back to what TypeDescriptor reports for
			' the item type.
			If oMethod Is Nothing Then
				Return ComponentModel.TypeDescriptor.GetProperties(oType)
			Else
				' The method is shared, so it is invoked with no target and no arguments, and its
				' result is cast to a PropertyDescriptorCollection.
				Return CType(oMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
			End If
		End Function
#End Region	' Property Descriptors

	End Class	' ApplicationEventDetails
End Namespace
