' Exposes rows of the WEB_SEG_COMMITTEE_MEMBERS_INFO_VW database view as a typed, data-bindable
' collection of IWebSegCommitteeMembersInfoView items. InitializeClass sets the list and item
' interfaces and resolves their concrete types through Global.App.GetAPITypeForInterface.
' InitializeSchema reads the list interface from that state to name a schema that maps each item
' property to a view column, with its type, limits and formatting rules. Fill(Rank) loads rows by
' resetting the shared Filter to a single Rank condition and then calling the base Fill. The typed
' Add, AddNew, CreateNew and Remove members pass through to BusinessObjectCollection, and the
' shared PropertyDescriptors function gives binding code the item properties without needing an
' instance.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerManagement
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Shared


Namespace WebInfo
	''' <summary>
	''' A collection of Web Seg Committee Members Info View objects
	''' </summary>
    <Serializable(), Bindable(True), ListBindable(True), System.ComponentModel.Description("A collection of Web Seg Committee Members Info View objects")>
    Public Class WebSegCommitteeMembersInfoViewList
		Inherits BusinessObjectCollection
		Implements IWebSegCommitteeMembersInfoViewList


		
		#Region "Constructors"
		
		''' <summary>
		''' Creates an empty list with no organization context or parent; all setup beyond that is
		''' left to the base constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
			
		''' <summary>
		''' Creates a list for one organization and organization unit; both values are handed
		''' unchanged to the base class.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Creates a list with a given name, owned by a parent business object. A non-empty name
		''' survives InitializeClass, which only fills in a default when the name is empty.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
		''' <summary>
		''' Serialization constructor; the class is marked Serializable, and this passes the stored
		''' state straight to the base class to rebuild the list.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		#End Region
		
		#Region "Class Initializers"
		
		''' <summary>
		''' Sets the per-class state the rest of this class relies on. InitializeSchema reads
		''' _ListInterface.FullName for the schema name, so _ListInterface must be assigned here
		''' before the schema is built. Item types are found from interfaces at run time, not bound
		''' directly.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' A name already assigned is kept; only an empty name is replaced with the class name
			' as the default.
			If Name.Length = 0 Then
				Me.Name = "WebSegCommitteeMembersInfoViewList"
			End If
			
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WEBINFO
			Me._ListInterface = GetType(IWebSegCommitteeMembersInfoViewList)
			' The concrete list and item types come from the application's interface-to-type
			' lookup, so the implementing classes can differ from those named in this file.
			Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IWebSegCommitteeMembersInfoView)
			Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)			
		End Sub

		#End Region
		
		#Region "Item Property"
		
		''' <summary>
		''' Typed indexer over the base Items list. An index outside the list returns Nothing
		''' instead of raising an error: with three items, indexes 0 to 2 return items, while -1 or
		''' 3 return Nothing. Callers must test for Nothing.
		''' </summary>
		Public ReadOnly Property Item(nIndex As Integer) As IWebSegCommitteeMembersInfoView Implements IWebSegCommitteeMembersInfoViewList.Item
			Get
	           	If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
	           	 	Return Me.Items(nIndex)
	         	Else
	         		Return Nothing
	         	End If			
			End Get
		End Property
		
		#End Region
		
		#Region "Loader"
		
		''' <summary>
		''' Loads the list with rows whose Rank equals the given value. Rank is the property marked
		''' with KeyPosition 1 in the schema below, so this acts as a load by key.
		''' </summary>
		Public Overridable Overloads Sub Fill(Rank As String)
			' Filter lives on the collection between calls, so it is cleared first; without this,
			' conditions from an earlier load would be combined with the new Rank condition.
			Filter.Reset()
			Filter.Add("Rank", Rank)
			' The parameterless base Fill runs the load using the Filter that was just set up.
			Me.Fill
		End Sub
		
		#End Region
		
		#Region "Methods"
			
			

		''' <summary>
		''' Adds an item and returns its position, taken as Count - 1 after the add. For example, a
		''' list of two items becomes three after the add and 2 is returned. This is right only if
		''' the base Add puts the item at the end.
		''' </summary>
		Public Overloads Function Add(Item As IWebSegCommitteeMembersInfoView) As Integer Implements IWebSegCommitteeMembersInfoViewList.Add
			Call MyBase.Add(Item)
			Return Me.Count - 1			
		End Function

		''' <summary>
		''' Delegates to the base AddNew and returns the resulting object typed as the item
		''' interface.
		''' </summary>
		Public Overloads Function AddNew() As IWebSegCommitteeMembersInfoView Implements IWebSegCommitteeMembersInfoViewList.AddNew
			Return MyBase.AddNew()
		End Function
			

		''' <summary>
		''' Builds a new item through BaseCreateNew and sets IsNewObjectFlag on it before returning
		''' it. The object is returned through the item interface, so BaseCreateNew must produce an
		''' object of the resolved item type.
		''' </summary>
		Public Overloads Function CreateNew() As IWebSegCommitteeMembersInfoView Implements IWebSegCommitteeMembersInfoViewList.CreateNew			
			Dim obj As IBusinessObject
			obj = MyBase.BaseCreateNew()
			' The flag marks the object as new, as opposed to one loaded from the view.
			obj.IsNewObjectFlag = True
			Return obj
		End Function

		''' <summary>
		''' Typed pass-through to the base Remove, so only items of the item interface type can be
		''' passed in.
		''' </summary>
		Public Overloads Sub Remove(Item As IWebSegCommitteeMembersInfoView) Implements IWebSegCommitteeMembersInfoViewList.Remove
			MyBase.Remove(Item)
		End Sub

			
		#End Region 'Methods
		
		#Region "Schema Definition"
		
		''' <summary>
		''' Builds the single schema for this list. Each block creates one property info that links
		''' a property Name to a view ColumnName and records its .NET type, caption, required flag
		''' and length, range or formatting limits. It is then appended to PropertyInfoList, so the
		''' list order follows the order of the blocks. The finished schema takes effect only when
		''' it is added to Schemas at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim objSchemaInfo As ISchema				
			objSchemaInfo = New Schema()
			' Named after the full name of the list interface set in InitializeClass; this line
			' would fail if _ListInterface were still unset.
			objSchemaInfo.Name = Me._ListInterface.FullName			
			objSchemaInfo.ItemCaption = "Web Seg Committee Members Info View"
			objSchemaInfo.TableName =  "WEB_SEG_COMMITTEE_MEMBERS_INFO_VW"						
			' Marked as a view; TableName names the view used as the source of rows.
			objSchemaInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View
									
			' Master customer id is required and uppercased. Its maximum length is not fixed here
			' but read at run time from the application's CustomerIDLength parameter. The padding
			' settings give a prefix (left-hand) pad with the character "0" and an empty padding
			' prefix.
			Dim objMasterCustIdPropInfo As StringValuePropertyInfo 
			objMasterCustIdPropInfo = new StringValuePropertyInfo
			With objMasterCustIdPropInfo
			    .Name = "MasterCustomerId"
			    .ColumnName = "MASTER_CUSTOMER_ID"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
			    .Capitalization = CapitalizationRuleEnum.Uppercase
			    .PaddingDirection = StringPaddingDirectionEnum.Prefix
			    .PaddingCharacter = "0"c
			    .PaddingPrefix = String.Empty
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "CUSTOMER_ID"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objMasterCustIdPropInfo)        
				
			' Sub customer id is a required Integer limited to -999 through 999.
			Dim objSubCustIdPropInfo As IntegerValuePropertyInfo 
			objSubCustIdPropInfo = new IntegerValuePropertyInfo
			With objSubCustIdPropInfo
			    .Name = "SubCustomerId"
			    .ColumnName = "SUB_CUSTOMER_ID"
			    .Type = GetType(Integer)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
			    .MinValue = -999
			    .MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "SUB_SEQUENCE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSubCustIdPropInfo)        
				
			' Organization id is optional, uppercased and at most 8 characters.
			Dim objOrgIdPropInfo As StringValuePropertyInfo 
			objOrgIdPropInfo = new StringValuePropertyInfo
			With objOrgIdPropInfo
			    .Name = "OrganizationId"
			    .ColumnName = "ORG_ID"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
			    .MaxLength = 8
			    .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ORG"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objOrgIdPropInfo)        
				
			' Organization unit id follows the same rules as organization id and shares its ORG
			' TypeRef.
			Dim objOrgUnitIdPropInfo As StringValuePropertyInfo 
			objOrgUnitIdPropInfo = new StringValuePropertyInfo
			With objOrgUnitIdPropInfo
			    .Name = "OrganizationUnitId"
			    .ColumnName = "ORG_UNIT_ID"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
			    .MaxLength = 8
			    .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ORG"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objOrgUnitIdPropInfo)        
				
			' Label name is required, with an 8000-character ceiling.
			Dim objLabelNamePropInfo As StringValuePropertyInfo 
			objLabelNamePropInfo = new StringValuePropertyInfo
			With objLabelNamePropInfo
			    .Name = "LabelName"
			    .ColumnName = "LABEL_NAME"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Label Name"
				.Description = "Label Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objLabelNamePropInfo)        
				
			' Search name is required and has the same 8000-character ceiling as the label name.
			Dim objSearchNamePropInfo As StringValuePropertyInfo 
			objSearchNamePropInfo = new StringValuePropertyInfo
			With objSearchNamePropInfo
			    .Name = "SearchName"
			    .ColumnName = "SEARCH_NAME"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Search Name"
				.Description = "Search Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSearchNamePropInfo)        
				
			' Primary phone is optional, up to 100 characters, with an empty validation
			' expression.
			Dim objPrimaryPhonePropInfo As StringValuePropertyInfo 
			objPrimaryPhonePropInfo = new StringValuePropertyInfo
			With objPrimaryPhonePropInfo
			    .Name = "PrimaryPhone"
			    .ColumnName = "PRIMARY_PHONE"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Primary Phone"
				.Description = "Primary Phone"
				.IsValueType = True
			    .MaxLength = 100
			    .ValidationExpression = String.Empty
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objPrimaryPhonePropInfo)        
				
			' Primary fax has the same rules as primary phone: optional, 100 characters and an
			' empty validation expression.
			Dim objPrimaryFaxPropInfo As StringValuePropertyInfo 
			objPrimaryFaxPropInfo = new StringValuePropertyInfo
			With objPrimaryFaxPropInfo
			    .Name = "PrimaryFax"
			    .ColumnName = "PRIMARY_FAX"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Primary Fax"
				.Description = "Primary Fax"
				.IsValueType = True
			    .MaxLength = 100
			    .ValidationExpression = String.Empty
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objPrimaryFaxPropInfo)        
				
			' Primary email is optional and up to 100 characters. Its pattern needs at least one
			' character, then "@", then one or more word characters or hyphens, then a dot, then
			' one or more word characters. A value with no dot after the "@" part does not match.
			Dim objPrimaryEmailAddressPropInfo As StringValuePropertyInfo 
			objPrimaryEmailAddressPropInfo = new StringValuePropertyInfo
			With objPrimaryEmailAddressPropInfo
			    .Name = "PrimaryEmailAddress"
			    .ColumnName = "PRIMARY_EMAIL_ADDRESS"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Primary Email Address"
				.Description = "Primary Email Address"
				.IsValueType = True
			    .MaxLength = 100
			    .ValidationExpression = "^.+@[\w-]+\.\w+"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "EMAIL_ADDRESS"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objPrimaryEmailAddressPropInfo)        
				
			' Boolean flag mapped with the YES_NO TypeRef and not marked required.
			Dim objAllowEmailFlagPropInfo As BooleanValuePropertyInfo 
			objAllowEmailFlagPropInfo = new BooleanValuePropertyInfo
			With objAllowEmailFlagPropInfo
			    .Name = "AllowEmailFlag"
			    .ColumnName = "ALLOW_EMAIL_FLAG"
			    .Type = GetType(Boolean)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Allow Email Flag"
				.Description = "Allow Email Flag"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "YES_NO"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objAllowEmailFlagPropInfo)        
				
			' Second Boolean flag, also YES_NO and not required.
			Dim objPublishPrimaryEmailFlagPropInfo As BooleanValuePropertyInfo 
			objPublishPrimaryEmailFlagPropInfo = new BooleanValuePropertyInfo
			With objPublishPrimaryEmailFlagPropInfo
			    .Name = "PublishPrimaryEmailFlag"
			    .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
			    .Type = GetType(Boolean)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Publish Primary Email Flag"
				.Description = "Publish Primary Email Flag"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "YES_NO"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objPublishPrimaryEmailFlagPropInfo)        
				
			' Committee member id is a required Long. Its range of plus or minus 999,999,999,999
			' is far beyond the Integer maximum of 2,147,483,647, which is why this field uses
			' Long while the sub customer fields use Integer.
			Dim objCommitteeMemberIdPropInfo As LongValuePropertyInfo 
			objCommitteeMemberIdPropInfo = new LongValuePropertyInfo
			With objCommitteeMemberIdPropInfo
			    .Name = "CommitteeMemberId"
			    .ColumnName = "COM_COMMITTEE_MEMBER_ID"
			    .Type = GetType(Long)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Committee Member Id"
				.Description = "Committee Member Id"
				.IsValueType = True
				.IsRequired = True
			    .MinValue = -999999999999
			    .MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "NUMERIC_ID"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCommitteeMemberIdPropInfo)        
				
			' Committee master customer has the same rules as MasterCustomerId: required,
			' uppercase, run-time maximum length and zero prefix padding.
			Dim objCommitteeMasterCustomerPropInfo As StringValuePropertyInfo 
			objCommitteeMasterCustomerPropInfo = new StringValuePropertyInfo
			With objCommitteeMasterCustomerPropInfo
			    .Name = "CommitteeMasterCustomer"
			    .ColumnName = "COMMITTEE_MAST_CUST"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Committee Master Customer"
				.Description = "Committee Master Customer"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
			    .Capitalization = CapitalizationRuleEnum.Uppercase
			    .PaddingDirection = StringPaddingDirectionEnum.Prefix
			    .PaddingCharacter = "0"c
			    .PaddingPrefix = String.Empty
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "CUSTOMER_ID"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCommitteeMasterCustomerPropInfo)        
				
			' Committee sub customer has the same required -999 to 999 Integer range as
			' SubCustomerId.
			Dim objCommitteeSubCustomerPropInfo As IntegerValuePropertyInfo 
			objCommitteeSubCustomerPropInfo = new IntegerValuePropertyInfo
			With objCommitteeSubCustomerPropInfo
			    .Name = "CommitteeSubCustomer"
			    .ColumnName = "COMMITTEE_SUB_CUST"
			    .Type = GetType(Integer)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Committee Sub Customer"
				.Description = "Committee Sub Customer"
				.IsValueType = True
				.IsRequired = True
			    .MinValue = -999
			    .MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "SUB_SEQUENCE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCommitteeSubCustomerPropInfo)        
				
			' Begin date is required.
			Dim objBeginDatePropInfo As DateValuePropertyInfo 
			objBeginDatePropInfo = new DateValuePropertyInfo
			With objBeginDatePropInfo
			    .Name = "BeginDate"
			    .ColumnName = "BEGIN_DATE"
			    .Type = GetType(Date)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Begin Date"
				.Description = "Begin Date"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "datetime"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objBeginDatePropInfo)        
				
			' End date is not marked required, unlike begin date, so an item may have no end date.
			Dim objEndDatePropInfo As DateValuePropertyInfo 
			objEndDatePropInfo = new DateValuePropertyInfo
			With objEndDatePropInfo
			    .Name = "EndDate"
			    .ColumnName = "END_DATE"
			    .Type = GetType(Date)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "datetime"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objEndDatePropInfo)        
				
			' Comments are optional and limited to 2000 characters.
			Dim objCommentsPropInfo As StringValuePropertyInfo 
			objCommentsPropInfo = new StringValuePropertyInfo
			With objCommentsPropInfo
			    .Name = "Comments"
			    .ColumnName = "COMMENTS"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "COMMENTS_LONG"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCommentsPropInfo)        
				
			' The four address lines share the ADDRESS_LINE TypeRef and an 80-character limit, and
			' none is required.
			Dim objAddress1PropInfo As StringValuePropertyInfo 
			objAddress1PropInfo = new StringValuePropertyInfo
			With objAddress1PropInfo
			    .Name = "Address1"
			    .ColumnName = "ADDRESS_1"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address 1"
				.Description = "Address 1"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_LINE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objAddress1PropInfo)        
				
			Dim objAddress2PropInfo As StringValuePropertyInfo 
			objAddress2PropInfo = new StringValuePropertyInfo
			With objAddress2PropInfo
			    .Name = "Address2"
			    .ColumnName = "ADDRESS_2"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address 2"
				.Description = "Address 2"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_LINE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objAddress2PropInfo)        
				
			Dim objAddress3PropInfo As StringValuePropertyInfo 
			objAddress3PropInfo = new StringValuePropertyInfo
			With objAddress3PropInfo
			    .Name = "Address3"
			    .ColumnName = "ADDRESS_3"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address 3"
				.Description = "Address 3"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_LINE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objAddress3PropInfo)        
				
			Dim objAddress4PropInfo As StringValuePropertyInfo 
			objAddress4PropInfo = new StringValuePropertyInfo
			With objAddress4PropInfo
			    .Name = "Address4"
			    .ColumnName = "ADDRESS_4"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Address 4"
				.Description = "Address 4"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_LINE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objAddress4PropInfo)        
				
			' City is optional, at most 40 characters, with mixed-case capitalization.
			Dim objCityPropInfo As StringValuePropertyInfo 
			objCityPropInfo = new StringValuePropertyInfo
			With objCityPropInfo
			    .Name = "City"
			    .ColumnName = "CITY"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "City"
				.Description = "City"
				.IsValueType = True
			    .MaxLength = 40
			    .Capitalization = CapitalizationRuleEnum.Mixedcase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_CITY"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCityPropInfo)        
				
			' State uses the same ADDRESS_CITY TypeRef, 40-character limit and mixed case as City.
			Dim objStatePropInfo As StringValuePropertyInfo 
			objStatePropInfo = new StringValuePropertyInfo
			With objStatePropInfo
			    .Name = "State"
			    .ColumnName = "STATE"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "State"
				.Description = "State"
				.IsValueType = True
			    .MaxLength = 40
			    .Capitalization = CapitalizationRuleEnum.Mixedcase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_CITY"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objStatePropInfo)        
				
			' Postal code is optional and limited to 15 characters.
			Dim objPostalCodePropInfo As StringValuePropertyInfo 
			objPostalCodePropInfo = new StringValuePropertyInfo
			With objPostalCodePropInfo
			    .Name = "PostalCode"
			    .ColumnName = "POSTAL_CODE"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Postal Code"
				.Description = "Postal Code"
				.IsValueType = True
			    .MaxLength = 15
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "POSTAL_CODE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objPostalCodePropInfo)        
				
			' Formatted address is optional and has the 8000-character varchar ceiling.
			Dim objFormattedAddressPropInfo As StringValuePropertyInfo 
			objFormattedAddressPropInfo = new StringValuePropertyInfo
			With objFormattedAddressPropInfo
			    .Name = "FormattedAddress"
			    .ColumnName = "FORMATTED_ADDRESS"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Formatted Address"
				.Description = "Formatted Address"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objFormattedAddressPropInfo)        
				
			' Company name is optional, up to 80 characters, with the FULL_NAME TypeRef.
			Dim objCompanyNamePropInfo As StringValuePropertyInfo 
			objCompanyNamePropInfo = new StringValuePropertyInfo
			With objCompanyNamePropInfo
			    .Name = "CompanyName"
			    .ColumnName = "COMPANY_NAME"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Company Name"
				.Description = "Company Name"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "FULL_NAME"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCompanyNamePropInfo)        
				
			' Job title reuses the ADDRESS_LINE TypeRef and its 80-character limit.
			Dim objJobTitlePropInfo As StringValuePropertyInfo 
			objJobTitlePropInfo = new StringValuePropertyInfo
			With objJobTitlePropInfo
			    .Name = "JobTitle"
			    .ColumnName = "JOB_TITLE"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Job Title"
				.Description = "Job Title"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "ADDRESS_LINE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objJobTitlePropInfo)        
				
			' Segment rule code is required, with an 8000-character ceiling.
			Dim objSegmentRuleCodePropInfo As StringValuePropertyInfo 
			objSegmentRuleCodePropInfo = new StringValuePropertyInfo
			With objSegmentRuleCodePropInfo
			    .Name = "SegmentRuleCode"
			    .ColumnName = "SEGMENT_RULE_CODE"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Segment Rule Code"
				.Description = "Segment Rule Code"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSegmentRuleCodePropInfo)        
				
			' Both segment qualifiers are required varchar fields with 8000-character ceilings.
			Dim objSegmentQualifier1PropInfo As StringValuePropertyInfo 
			objSegmentQualifier1PropInfo = new StringValuePropertyInfo
			With objSegmentQualifier1PropInfo
			    .Name = "SegmentQualifier1"
			    .ColumnName = "SEGMENT_QUALIFIER1"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Segment Qualifier1"
				.Description = "Segment Qualifier1"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSegmentQualifier1PropInfo)        
				
			Dim objSegmentQualifier2PropInfo As StringValuePropertyInfo 
			objSegmentQualifier2PropInfo = new StringValuePropertyInfo
			With objSegmentQualifier2PropInfo
			    .Name = "SegmentQualifier2"
			    .ColumnName = "SEGMENT_QUALIFIER2"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Segment Qualifier2"
				.Description = "Segment Qualifier2"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSegmentQualifier2PropInfo)        
				
			' Segment description maps to SEGMENT_DESCR and, unlike the rule code and qualifiers,
			' is not required.
			Dim objSegmentDescriptionPropInfo As StringValuePropertyInfo 
			objSegmentDescriptionPropInfo = new StringValuePropertyInfo
			With objSegmentDescriptionPropInfo
			    .Name = "SegmentDescription"
			    .ColumnName = "SEGMENT_DESCR"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Segment Description"
				.Description = "Segment Description"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objSegmentDescriptionPropInfo)        
				
			' Customer id is uppercased and has no MaxLength set here. Its description reads as a
			' key, but KeyPosition is set only on Rank.
			Dim objCustomerIdPropInfo As StringValuePropertyInfo 
			objCustomerIdPropInfo = new StringValuePropertyInfo
			With objCustomerIdPropInfo
			    .Name = "CustomerId"
			    .ColumnName = "CUSTOMERID"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Customer Id"
				.Description = "Customer Id Key"
				.IsValueType = True
			    .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "CODE_CODE"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objCustomerIdPropInfo)        
				
			' Rank is the only property in this schema given a KeyPosition, so it is the key. Its
			' Name "Rank" is the name that Fill(Rank) uses in the filter, while the view column is
			' lowercase "rank". It is a required string.
			Dim objRankPropInfo As StringValuePropertyInfo 
			objRankPropInfo = new StringValuePropertyInfo
			With objRankPropInfo
			    .Name = "Rank"
			    .ColumnName = "rank"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Rank"
				.Description = "Rank Value"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			    .TypeRef = "varchar"
			End With        
			objSchemaInfo.PropertyInfoList.Add(objRankPropInfo)        
			
			' Code properties are typed as AppCode with PropertyTypeEnum.CodeValue. The "Type"
			' CodeParameter names the code type to use; position code uses POSITION and is
			' required.
			Dim objPositionCodePropInfo As CodePropertyInfo 
			objPositionCodePropInfo = New CodePropertyInfo		    
			With objPositionCodePropInfo
			    .Name = "PositionCode"
			    .ColumnName = "POSITION_CODE"
			    .IsValueType = True
			    .PropertyType = PropertyTypeEnum.CodeValue
			    .Type = GetType(AppCode)
				.Caption = "Position Code"
				.Description = "Position Code"				
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "POSITION", False))
			End With
			objSchemaInfo.PropertyInfoList.Add(objPositionCodePropInfo)
				
			' Voting status code is required and tied to the VOTING_STATUS code type through the
			' same "Type" parameter pattern.
			Dim objVotingStatusCodePropInfo As CodePropertyInfo 
			objVotingStatusCodePropInfo = New CodePropertyInfo		    
			With objVotingStatusCodePropInfo
			    .Name = "VotingStatusCode"
			    .ColumnName = "VOTING_STATUS_CODE"
			    .IsValueType = True
			    .PropertyType = PropertyTypeEnum.CodeValue
			    .Type = GetType(AppCode)
				.Caption = "Voting Status Code"
				.Description = "Voting Status Code"				
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "VOTING_STATUS", False))
			End With
			objSchemaInfo.PropertyInfoList.Add(objVotingStatusCodePropInfo)
				
			' Position subcode uses the POSITION_SUBCODE code type and, unlike the other two code
			' properties, is not required.
			Dim objPositionSubcodePropInfo As CodePropertyInfo 
			objPositionSubcodePropInfo = New CodePropertyInfo		    
			With objPositionSubcodePropInfo
			    .Name = "PositionSubcode"
			    .ColumnName = "POSITION_SUBCODE"
			    .IsValueType = True
			    .PropertyType = PropertyTypeEnum.CodeValue
			    .Type = GetType(AppCode)
				.Caption = "Position Subcode"
				.Description = "Position Subcode"				
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "POSITION_SUBCODE", False))
			End With
			objSchemaInfo.PropertyInfoList.Add(objPositionSubcodePropInfo)
				
			' Registers the finished schema; property infos built above have no effect until this
			' add.
			Schemas.Add(objSchemaInfo)			
		End Sub

		#End Region	'schema

		#Region "Property Descriptors"

		''' <summary>
		''' Shared, so binding code can get item property descriptors without a list instance. It
		''' resolves the concrete item type, calls that type's public static parameterless
		''' PropertyDescriptors if there is one, and otherwise falls back to the standard type
		''' descriptor properties.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim objMethodInfo As MethodInfo
			Dim objItemType As Type = Global.App.GetAPITypeForInterface(GetType(IWebSegCommitteeMembersInfoView))
			' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors
			' declared on a base class of the item type.
			objMethodInfo = objItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If objMethodInfo Is Nothing Then
				' With no such method, TypeDescriptor.GetProperties describes the item type's
				' public properties through the standard component model.
				Return TypeDescriptor.GetProperties(objItemType)
			End If
			' Invoked with no instance and no arguments, so the method found must be static and
			' take no parameters, and it must return a PropertyDescriptorCollection for the cast
			' to succeed.
			Return CType(objMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

		#End Region
			
	End Class

End Namespace
