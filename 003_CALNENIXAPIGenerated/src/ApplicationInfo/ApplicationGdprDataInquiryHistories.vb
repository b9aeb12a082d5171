' Provides the typed collection of inquiry history records, built on BusinessObjectCollection and
' mapped to the APP_GDPR_DATA_INQUIRY_HISTORY table. InitializeClass records the list and item
' interfaces and resolves their concrete types through [Global].App. InitializeSchema reads the
' list interface set there, so it depends on InitializeClass having run first. The typed members
' only cast to or from IApplicationGdprDataInquiryHistory around the base collection calls, and
' Fill(id) narrows the base Fill to a single key value.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace ApplicationInfo
<Global.System.Serializable()>
<ComponentModel.ListBindable(True)>
<Description("A collection of Application Gdpr Data Inquiry History objects")>
<Bindable(True)>
Public Class ApplicationGdprDataInquiryHistories
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Forwards OrgId and OrgUnitId to the base constructor unchanged.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' A name given here is kept, because InitializeClass only assigns a default Name when Name is
	''' empty.
	''' </summary>
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Serialization constructor that lets the Serializable collection be rebuilt from
	''' SerializationInfo.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub


#End Region


#Region "Overrides"

	Protected Overrides Sub InitializeClass()
		' Only an empty Name gets the default collection name, so a name already supplied through
		' a constructor survives initialization.
		If Me.Name.Length = 0 Then Me.Name = "ApplicationGdprDataInquiryHistories"
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
		_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories)
		' The concrete list and item types come from the runtime mapping in [Global].App rather
		' than being fixed here, so the classes actually used depend on what that mapping returns.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub


#End Region


#Region "IModelList"

	Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories.Item
		Get
			' Out-of-range indexes, including negatives and Count itself, yield Nothing instead of
			' throwing; with 3 items, index 2 returns the last item and index 3 returns Nothing.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)
			End If
			Return Nothing
		End Get
	End Property

#End Region


	Public Overridable Overloads Sub Fill(ApplicationGdprDataInquiryHistoryId As String)
		' Clearing earlier criteria first means only the key condition applies, so the fill
		' targets one history id.
		Filter.Reset()
		Filter.Add("ApplicationGdprDataInquiryHistoryId", ApplicationGdprDataInquiryHistoryId)
		Fill()
	End Sub


	Public Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories.Add
		MyBase.Add(Item)
		' The reported index is Count - 1, read after the base Add; for example, adding to a
		' collection of 4 reports 4.
		Return Count - 1
	End Function

	Public Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories.AddNew
		Return CType(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)
	End Function

	Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories.CreateNew
		' Unlike AddNew, the object comes from BaseCreateNew and is explicitly flagged as new
		' before it is returned cast to the item interface.
		Dim item As IBusinessObject = MyBase.BaseCreateNew()
		item.IsNewObjectFlag = True
		Return CType(item, CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory)
	End Function

	Public Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory) Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistories.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Builds the only schema this collection registers; its Name comes from _ListInterface, which
	''' must already be set by InitializeClass.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim s As ISchema = New Schema
		s.Name = _ListInterface.FullName
		s.ItemCaption = "Application Gdpr Data Inquiry History"
		s.TableName = "APP_GDPR_DATA_INQUIRY_HISTORY"
		s.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		Dim pExisting As StringValuePropertyInfo
		Dim pDate As DateValuePropertyInfo

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "ApplicationGdprDataInquiryHistoryId"
			.ColumnName = "APP_GDPR_DATA_INQUIRY_HISTORY_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Application Gdpr Data Inquiry History Id"
			.Description = "Application Gdpr Data Inquiry History Id"
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 makes this the first and here the only key column, and Fill(id)
			' filters on this same property name.
			.KeyPosition = 1
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		s.Add(pExisting)

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			' Unlike the fixed lengths elsewhere, the customer id length comes from a runtime
			' parameter converted with CInt, and the value is set up for left padding with the
			' character 0 and an empty prefix.
			.MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
			.Capitalization = CapitalizationRuleEnum.None
			.PaddingDirection = StringPaddingDirectionEnum.LeftPad
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
		End With
		s.Add(pExisting)

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 5
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		s.Add(pExisting)

		' The two inquiry dates are neither required nor given a default, unlike the audit columns
		' that follow.
		pDate = New DateValuePropertyInfo
		With pDate
			.Name = "DateRequested"
			.ColumnName = "DATE_REQUESTED"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Date Requested"
			.Description = "Date Requested"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(pDate)

		pDate = New DateValuePropertyInfo
		With pDate
			.Name = "DateFulfilled"
			.ColumnName = "DATE_FULFILLED"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Date Fulfilled"
			.Description = "Date Fulfilled"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(pDate)

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			' AddedBy defaults to the literal text user_name, while ChangedBy below is also
			' required but has no default.
			.DefaultValue = "user_name"
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.None
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		s.Add(pExisting)

		pDate = New DateValuePropertyInfo
		With pDate
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			' Date.Today.Date is evaluated once when this schema is built, so the default holds
			' that day with a midnight time.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(pDate)

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.None
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		s.Add(pExisting)

		pDate = New DateValuePropertyInfo
		With pDate
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		s.Add(pDate)

		pExisting = New StringValuePropertyInfo
		With pExisting
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' ConcurrencyId starts as the string 0 and, like the id, is limited to 9 characters.
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		s.Add(pExisting)

		' The schema is registered only after every property has been added to it.
		Schemas.Add(s)
	End Sub


#Region "Shared Property Information"

	''' <summary>
	''' Lets callers obtain the item property descriptors from the collection type without needing
	''' an instance.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim pi As System.Reflection.MethodInfo
		Dim interfaceType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataInquiryHistory))
		' FlattenHierarchy also finds an inherited public static PropertyDescriptors method on the
		' mapped type.
		pi = interfaceType.GetMethod("PropertyDescriptors",
		 System.Reflection.BindingFlags.Public Or
		 System.Reflection.BindingFlags.Static Or
		 System.Reflection.BindingFlags.FlattenHierarchy)
		' When no such method exists, plain TypeDescriptor reflection is used, without the
		' Bindable filter and ordering that the item class applies.
		If pi Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(interfaceType)
		Else
			' The method is invoked with no target and no arguments, as a shared parameterless
			' method; ApplicationGdprDataInquiryHistory.PropertyDescriptors has that shape.
			Return CType(pi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function


#End Region

End Class
End Namespace
