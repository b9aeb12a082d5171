Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace WebInfo


	''' <summary>
	''' A bindable, serializable list of IWebSegProductOthersInfoView items read from the
	''' WEB_SEG_PRODUCT_OTHERS_INFO_VW view; every column in its schema is read-only and Rank is the
	''' only key.
	''' </summary>
	<System.Serializable()> _
	<System.ComponentModel.Description("A collection of Web Seg Product Others Info View objects")> _
	<System.ComponentModel.Bindable(True)>
	<System.ComponentModel.ListBindable(True)>    
Public Class WebSegProductOthersInfoViewList
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoViewList

#Region " Constructors "
		' use when new list is independent...
		Public Sub New()
			MyBase.New()
		End Sub

		' use when new list is dependent...
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.new(OrgId, OrgUnitId)
		End Sub

		' use when this is a child collection...
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub


		' used only by serialization
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region
#Region " Public Functions "
		''' <summary>
		''' InitializeSchema reads _ListInterface, so it depends on this method having run; each
		''' interface is assigned before its concrete type is looked up from it.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' this method is called from the base class business object when
			' it is initializing itself. At this point, the base has NOT set
			' ILIST(OF obj) or ITEM objects because it has not yet prepared it's
			' internal data storage. Therefore it is important that you set
			' those values here, using their interfaces, and LET THE BASE INITIALIZE
			' THE TYPES (and NOT the otherway around) thus avoiding making the base
			' ask of a type it hasn't yet determined...

			' the property bag name is here merely for debug purposes while
			' creating the class...
			If Name.Length = 0 Then
				' A non-empty name is left as it is; only an empty one is replaced with the class
				' name.
				Name = "WebSegProductOthersInfoViewList"
			End If

			CALNENIXNamespace = NamespaceEnum.WebInfo

			_ListInterface = GetType(CALNENIX.API.WebInfo.IWebSegProductOthersInfoViewList)
			' The concrete list and item types are not fixed here; they follow whatever type the
			' application maps to each interface.
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.WebInfo.IWebSegProductOthersInfoView)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub


		Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView
			Get
				' An index that is negative or at or past Count returns Nothing instead of
				' raising, so callers must test the result for Nothing; on an empty list every
				' index gives Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebSegProductOthersInfoView)
				End If
				Return Nothing

			End Get
		End Property


		Public Overridable Overloads Sub Fill(ByVal Rank As String)
			' Clearing the filter first means only the Rank criterion applies; without it,
			' criteria left from an earlier Fill would be combined with this one and could narrow
			' or empty the result.
			Filter.Reset()
			' "Rank" must match the Name given to RankProperty in InitializeSchema, which is the
			' single key column of this view.
			Filter.Add("Rank", Rank)
			' The fill runs only after the filter is rebuilt, so it retrieves just the rows whose
			' Rank equals the argument.
			Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView) As Integer
			MyBase.Add(Item)

			' The returned index assumes the base appends at the end; adding to a list of 3 items
			' returns 3, and adding to an empty list returns 0.
			Return Me.Count - 1
		End Function

			''' <summary>
			''' Implements the interface's AddNew and returns the base result typed as the item
			''' interface.
			''' </summary>
			Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoViewList.AddNew
				Return MyBase.AddNew
			End Function

			''' <summary>
			''' Shadows rather than Overrides, so a call made through a base-type reference does not
			''' reach this method and does not set the new-object flag.
			''' </summary>
			Public Shadows Function CreateNew() As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView
				' all collections must implement this method in order to set the
				' isnew flag in the newly created object.

				Dim Result As IBusinessObject = MyBase.BaseCreateNew()
				' The flag is set before the object is handed back, so the caller always receives
				' it already marked as new.
				Result.IsNewObjectFlag = True
				Return Result

			End Function


		''' <summary>
		''' Typed overload so callers pass the item interface; the removal itself is left to the
		''' base collection.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductOthersInfoView)
			MyBase.Remove(Item)
		End Sub


#End Region

#Region " Private/Protected Methods "

		Protected Overrides Sub InitializeSchema()
			Dim oSchema As ISchema = New Schema

			' The schema is named after the list interface, so _ListInterface must already have
			' been set by InitializeClass or FullName cannot be read.
			oSchema.Name = _ListInterface.FullName

			' schema caption is often used as in combination with the value
			' of a the first readable property as the "friendly" description of
			' an specific instance.
			' eg: CustomerInfo=>ID -- ABCType=>Description
			oSchema.ItemCaption = "Web Seg Product Others Info View"

			' table name is used to create a temporary table if this is a non db object
			oSchema.TableName = "WEB_SEG_PRODUCT_OTHERS_INFO_VW"
			' database object type here tells the list whether to retreive data from
			' a view or table. If anything but view or table, then no retrieval is 
			' performed.
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			Dim MasterCustomerIdProperty As New StringValuePropertyInfo()
			With MasterCustomerIdProperty
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The maximum length follows the application's runtime setting rather than a
				' constant, so stored ids depend on that value.
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				' With left padding and "0", a shorter id gains leading zeros; for a length of 8,
				' 1234 would read 00001234 when padded to full length.
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With

			oSchema.Add(MasterCustomerIdProperty)

			Dim SubCustomerIdProperty As New IntegerValuePropertyInfo()
			With SubCustomerIdProperty
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				' These evaluate to -999 and 999, so SubCustomerId is bounded on both sides to
				' that range.
				.MinValue = 0 - 999
				.MaxValue = 0 + 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SubCustomerIdProperty)
			Dim OrganizationIdProperty As New StringValuePropertyInfo()
			With OrganizationIdProperty
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(OrganizationIdProperty)

			Dim OrganizationUnitIdProperty As New StringValuePropertyInfo()
			With OrganizationUnitIdProperty
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(OrganizationUnitIdProperty)

			Dim LabelNameProperty As New StringValuePropertyInfo()
			With LabelNameProperty
				.Name = "LabelName"
				.ColumnName = "LABEL_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Label Name"
				.Description = "Label Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(LabelNameProperty)

			Dim SearchNameProperty As New StringValuePropertyInfo()
			With SearchNameProperty
				.Name = "SearchName"
				.ColumnName = "SEARCH_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Search Name"
				.Description = "Search Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SearchNameProperty)

			Dim PrimaryPhoneProperty As New StringValuePropertyInfo()
			With PrimaryPhoneProperty
				.Name = "PrimaryPhone"
				.ColumnName = "PRIMARY_PHONE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Primary Phone"
				.Description = "Primary Phone"
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(PrimaryPhoneProperty)

			Dim PrimaryFaxProperty As New StringValuePropertyInfo()
			With PrimaryFaxProperty
				.Name = "PrimaryFax"
				.ColumnName = "PRIMARY_FAX"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Primary Fax"
				.Description = "Primary Fax"
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(PrimaryFaxProperty)

			Dim PrimaryEmailAddressProperty As New StringValuePropertyInfo()
			With PrimaryEmailAddressProperty
				.Name = "PrimaryEmailAddress"
				.ColumnName = "PRIMARY_EMAIL_ADDRESS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Primary Email Address"
				.Description = "Primary Email Address"
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^.+@[\w-]+\.\w+"
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "EMAIL_ADDRESS"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(PrimaryEmailAddressProperty)

			Dim AllowEmailFlagProperty As New BooleanValuePropertyInfo()
			With AllowEmailFlagProperty
				.Name = "AllowEmailFlag"
				.ColumnName = "ALLOW_EMAIL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Allow Email Flag"
				.Description = "Allow Email Flag"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(AllowEmailFlagProperty)

			Dim PublishPrimaryEmailFlagProperty As New BooleanValuePropertyInfo()
			With PublishPrimaryEmailFlagProperty
				.Name = "PublishPrimaryEmailFlag"
				.ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Publish Primary Email Flag"
				.Description = "Publish Primary Email Flag"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(PublishPrimaryEmailFlagProperty)

			Dim CompanyNameProperty As New StringValuePropertyInfo()
			With CompanyNameProperty
				.Name = "CompanyName"
				.ColumnName = "COMPANY_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Company Name"
				.Description = "Company Name"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "FULL_NAME"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(CompanyNameProperty)

			Dim JobTitleProperty As New StringValuePropertyInfo()
			With JobTitleProperty
				.Name = "JobTitle"
				.ColumnName = "JOB_TITLE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Job Title"
				.Description = "Job Title"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_LINE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(JobTitleProperty)

			Dim Address1Property As New StringValuePropertyInfo()
			With Address1Property
				.Name = "Address1"
				.ColumnName = "ADDRESS_1"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Address 1"
				.Description = "Address 1"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_LINE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(Address1Property)

			Dim Address2Property As New StringValuePropertyInfo()
			With Address2Property
				.Name = "Address2"
				.ColumnName = "ADDRESS_2"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Address 2"
				.Description = "Address 2"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_LINE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(Address2Property)

			Dim Address3Property As New StringValuePropertyInfo()
			With Address3Property
				.Name = "Address3"
				.ColumnName = "ADDRESS_3"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Address 3"
				.Description = "Address 3"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_LINE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(Address3Property)

			Dim Address4Property As New StringValuePropertyInfo()
			With Address4Property
				.Name = "Address4"
				.ColumnName = "ADDRESS_4"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Address 4"
				.Description = "Address 4"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_LINE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(Address4Property)

			Dim CityProperty As New StringValuePropertyInfo()
			With CityProperty
				.Name = "City"
				.ColumnName = "CITY"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "City"
				.Description = "City"
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = CapitalizationRuleEnum.Propper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_CITY"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(CityProperty)

			Dim StateProperty As New StringValuePropertyInfo()
			With StateProperty
				.Name = "State"
				.ColumnName = "STATE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "State"
				.Description = "State"
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = CapitalizationRuleEnum.Propper
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ADDRESS_CITY"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(StateProperty)

			Dim PostalCodeProperty As New StringValuePropertyInfo()
			With PostalCodeProperty
				.Name = "PostalCode"
				.ColumnName = "POSTAL_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Postal Code"
				.Description = "Postal Code"
				.IsValueType = True
				.MaxLength = 15
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "POSTAL_CODE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(PostalCodeProperty)

			Dim FormattedAddressProperty As New StringValuePropertyInfo()
			With FormattedAddressProperty
				.Name = "FormattedAddress"
				.ColumnName = "FORMATTED_ADDRESS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Formatted Address"
				.Description = "Formatted Address"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(FormattedAddressProperty)

			Dim OrderDateProperty As New DateValuePropertyInfo()
			With OrderDateProperty
				.Name = "OrderDate"
				.ColumnName = "ORDER_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Order Date"
				.Description = "Order Date"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(OrderDateProperty)

			Dim ShortNameProperty As New StringValuePropertyInfo()
			With ShortNameProperty
				.Name = "ShortName"
				.ColumnName = "SHORT_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Short Name"
				.Description = "Short Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "MEDIUM_DESCRIPTION"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(ShortNameProperty)

			Dim SegmentRuleCodeProperty As New StringValuePropertyInfo()
			With SegmentRuleCodeProperty
				.Name = "SegmentRuleCode"
				.ColumnName = "SEGMENT_RULE_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Segment Rule Code"
				.Description = "Segment Rule Code"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SegmentRuleCodeProperty)

			Dim SegmentQualifier1Property As New StringValuePropertyInfo()
			With SegmentQualifier1Property
				.Name = "SegmentQualifier1"
				.ColumnName = "SEGMENT_QUALIFIER1"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Segment Qualifier1"
				.Description = "Segment Qualifier1"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SegmentQualifier1Property)

			Dim SegmentQualifier2Property As New StringValuePropertyInfo()
			With SegmentQualifier2Property
				.Name = "SegmentQualifier2"
				.ColumnName = "SEGMENT_QUALIFIER2"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Segment Qualifier2"
				.Description = "Segment Qualifier2"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SegmentQualifier2Property)

			Dim SegmentDescriptionProperty As New StringValuePropertyInfo()
			With SegmentDescriptionProperty
				.Name = "SegmentDescription"
				.ColumnName = "SEGMENT_DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Segment Description"
				.Description = "Segment Description"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(SegmentDescriptionProperty)

			Dim CustomerIdProperty As New StringValuePropertyInfo()
			With CustomerIdProperty
				.Name = "CustomerId"
				.ColumnName = "CUSTOMERID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "CustomerId"
				.Description = "Customer Id Key"
				.IsValueType = True
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CODE_CODE"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(CustomerIdProperty)

			Dim RankProperty As New StringValuePropertyInfo()
			With RankProperty
				.Name = "Rank"
				.ColumnName = "Rank"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Rank"
				.Description = ""
				.IsValueType = True
				.IsRequired = True
				' Rank is the only property given a key position, making it the sole key of each
				' item; its column name keeps mixed case, unlike the other columns.
				.KeyPosition = 1
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"   'PROPERTY TYPE NAME OR PROPERTY COMBIN NAME
			End With
			oSchema.Add(RankProperty)

			Dim CountryCodeProperty As New CodePropertyInfo()
			With CountryCodeProperty
				.Name = "CountryCode"
				.ColumnName = "COUNTRY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				' This is the only code property; it is typed as CountryCode instead of String,
				' and no length limit or TypeRef is set for it here.
				.Type = GetType(CALNENIX.API.Core.CountryCode)
				.Caption = "Country"
				.Description = "Country"
				.AccessModifier = AccessModifiers.ReadOnly
			End With

			oSchema.Add(CountryCodeProperty)

			' Each call builds a new Schema object and adds it to Schemas only once all properties
			' are in place.
			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Shared, so item properties can be described without a list instance, for example when
		''' binding before any data is loaded.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim ObjectType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSegProductOthersInfoView))
			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base of the
			' item type be found; if more than one method of that name matches, GetMethod raises
			' AmbiguousMatchException.
			Dim mi As System.Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				' When the item type has no such method, the standard TypeDescriptor properties of
				' that type are used instead.
				Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
			Else
				' The method is static, so it is invoked with no target and no arguments; its
				' result must be a PropertyDescriptorCollection or the cast fails.
				Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function 'PropertyDescriptors

#End Region

	End Class

End Namespace
