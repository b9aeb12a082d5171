' Defines a bindable, serializable collection of customer address history records, mapped to the
' CUS_ADDRESS_HISTORY table through a schema built in code. When the collection is set up,
' InitializeClass records the list and item interfaces and asks the application for the concrete
' types behind them. InitializeSchema then describes each column-backed property, five code
' properties, one related list and two unmapped formatted-address strings, and registers the
' finished schema in Schemas. Callers load rows by key through Fill, which sets a one-term filter
' and then runs the inherited fill. Membership changes go through Add, AddNew or Remove, while
' CreateNew builds a standalone item, and Item returns Nothing rather than failing for an
' out-of-range index.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo

Namespace CustomerInfo
''' -----------------------------------------------------------------------------
''' Project	 : CALNENIX.API
''' Class	 : CustomerAddressHistories
''' 
''' 
''' Notes: A collection of CustomerAddressHistory objects.
''' -----------------------------------------------------------------------------
<Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of CustomerAddressHistory objects.")> _
Public Class CustomerAddressHistories
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories

	'*** Default Constructor
	Public Sub New() 
		' This overload adds no state of its own; all of its work is handed to the base collection
		' constructor with no arguments.
		MyBase.New()
	End Sub

	'*** Constructor 
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String) 
		' The organisation and organisation-unit identifiers go to the base constructor unchanged,
		' and this class never reads them itself.
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	'*** Constructor 
	Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject) 
		' Used when the collection belongs to a parent business object under the given Name.
		' InitializeClass keeps a non-empty Name and only falls back to the class name when it is
		' empty.
		MyBase.New(Name, ParentObject)
	End Sub

	'*** Constructor used for deserialization 
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) 
		' Pairs with the Serializable attribute. The runtime uses this signature when it rebuilds
		' an instance from a SerializationInfo, and all restoring is left to the base constructor.
		MyBase.New(info, context)
	End Sub

	'*** This method gets called from the constructor 
	Protected Overrides Sub InitializeClass() 
 
		' An empty Name is replaced by the class name, so a collection built with Name "" ends up
		' named "CustomerAddressHistories". Because Length is read directly, Name must not be
		' Nothing at this point.
		If Name.Length = 0 Then Name = "CustomerAddressHistories" 
        ' Tags the collection with the CustomerInfo value of NamespaceEnum, the same namespace the
        ' interfaces below belong to.
        CALNENIXNamespace = NamespaceEnum.CustomerInfo 
        ' The list interface must be stored before the next line, which takes it as input.
        ' InitializeSchema also reads it later to name the schema.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressHistories)
		' The concrete list type is not written here. It is looked up from the interface through
		' the application, so a different registration for the interface changes the type without
		' touching this class.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface) 
        ' The item interface is recorded first, in the same order as the list interface, because
        ' the lookup on the next line needs it.
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressHistory) 
		' The item type is resolved the same way. The Shared PropertyDescriptors below repeats
		' this lookup instead of reading _ItemType, because it has no instance to read from.
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface) 

	End Sub

	''' <summary>
	''' Shadows the base indexer with a typed, bounds-checked version. With three items, indexes 0
	''' to 2 return an element, while -1 or 3 return Nothing instead of raising an exception.
	''' </summary>
	Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressHistory Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.Item
		Get 
			' VB's And does not short-circuit, so both comparisons always run. That is harmless
			' here because neither comparison has side effects.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' The element comes from the base indexer and is handed back through the
				' ICustomerAddressHistory return type.
				Return MyBase.Item(nIndex)
				Else
				Return Nothing
			End If
		End Get
	End Property

    ''' <summary>
    ''' This method fills the collection using the key property values
    ''' </summary>
    ''' <param name="CustomerAddressHistoryId"></param>
    Public Overridable Overloads Sub Fill(ByVal CustomerAddressHistoryId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.Fill

        'Add the key parameters to the filter 
        Filter.Reset()
        ' The filter key is the schema property name, not the column name CUS_ADDRESS_HISTORY_ID,
        ' and the value is passed as text, so an id of 42 becomes "42". Reset runs first, so the
        ' parameterless Fill that follows sees only this one term and no leftover conditions from
        ' an earlier call.
        Filter.Add("CustomerAddressHistoryId", CStr(CustomerAddressHistoryId))

        'Execute the fill 
        Fill()

    End Sub

    ''' <summary>
    ''' Enables you to add a CustomerAddressHistory object to the collection. You must set  
    ''' the appropriate properties before saving the collection. 
    ''' </summary>
    ''' <returns>
    ''' The index of the added CustomerAddressHistory object
    ''' </returns> 
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.Add

        ' The item is passed to the base as IBusinessObject. CType raises InvalidCastException if
        ' the object does not implement that interface.
        Call MyBase.Add(CType(Item, Core.IBusinessObject))
        ' Reports the last position in the list as the new item's index. With four items before
        ' the call, Count becomes five and 4 is returned; this holds as long as the base Add
        ' places the item at the end.
        Return Count - 1

    End Function

    ''' <summary>
    ''' Creates a new CustomerAddressHistory object in the collection. You must set the  
    ''' appropriate properties before saving the collection. 
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressHistory Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.AddNew

        ' Unlike CreateNew, this method hands the whole job to the base AddNew and only narrows
        ' the result to the item interface. It neither sets IsNewObjectFlag itself nor casts the
        ' item explicitly.
        Return MyBase.AddNew()

    End Function

    ''' <summary> 
    ''' Creates a new CustomerAddressHistory object. You must set the appropriate  
    ''' properties and then perform a save operation.
    ''' </summary>  
    ''' <returns> 
    ''' A new CustomerAddressHistory 
    ''' </returns> 
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressHistory Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.CreateNew

        ' BaseCreateNew builds the object, and this method never calls Add. Placing the result in
        ' a collection, for example through Add, is left to the caller.
        Dim value As Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set before the object is returned, so the caller never receives an instance
        ' that is not yet marked as new.
        value.IsNewObjectFlag = True
        ' The cast raises InvalidCastException if the created object does not implement
        ' ICustomerAddressHistory.
        Return CType(value, CALNENIX.API.CustomerInfo.ICustomerAddressHistory)

    End Function

    ''' <summary> 
    ''' Enables you to remove an element from the collection by reference. 
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressHistory) Implements CALNENIX.API.CustomerInfo.ICustomerAddressHistories.Remove

        ' Removal is by reference through the base collection, and the argument is cast the same
        ' way Add casts its argument.
        Call MyBase.Remove(CType(Item, Core.IBusinessObject))

    End Sub 

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' This method initializes the schema for this collection.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub InitializeSchema()

        ' The whole description is built in this local object. It only becomes reachable through
        ' Schemas once every property has been added at the end of the method.
        Dim objSchema As Core.ISchema = New Core.Schema
		' The schema is named after the list interface's full name,
		' "CALNENIX.API.CustomerInfo.ICustomerAddressHistories". That full name is what the Schemas
		' collection holds for this collection.
		objSchema.Name = Me._ListInterface.FullName

 		objSchema.ItemCaption = "Customer Address History"
        ' Each property below that sets a ColumnName refers to a column of this table.
        ' DatabaseObjectType states that the source is a table.
        objSchema.TableName = "CUS_ADDRESS_HISTORY"
        objSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

 		' ********************************
 		' * ID 
 		' ********************************
		Dim propInfocustomeraddresshistoryid As New Core.LongValuePropertyInfo

  		' KeyPosition is set on this property alone, so each record is identified by a
  		' single-column key. It is the same property that Fill filters on.
  		With propInfocustomeraddresshistoryid
			.Name = "CustomerAddressHistoryId" 
			.ColumnName = "CUS_ADDRESS_HISTORY_ID"
			.Type	= GetType(Long) 

			' PropertyType Value together with IsValueType True marks a scalar held directly on
			' the item. The related list near the end sets List and False instead.
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Address History ID"
			.Description = "This value property displays the address history ID."
			.IsValueType = True
			' The history id is required, along with MasterCustomerId, SubCustomerId,
			' CustomerAddressId, AddedBy and AddressTypeCode. Every other property in this schema
			' may stay unset.
			.IsRequired = True 

			.KeyPosition = 1
			.MinValue = 0
			' Twelve nines lies beyond the Integer range, so the literal is typed as Long, which
			' matches the Long property. The allowed range is 0 to 999,999,999,999.
			.MaxValue = 999999999999
			' Friend access is set on every property in this schema, including the list and the
			' two formatted-address strings.
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "NUMERIC_ID"

		End With

 		' Each property info is fully configured inside its With block before it is added, so the
 		' schema never holds a half-set entry.
 		objSchema.Add(propInfocustomeraddresshistoryid)

		' ********************************
		' * Customer ID 
		' ********************************
		Dim propInfomastercustomerid As New Core.StringValuePropertyInfo

 		With propInfomastercustomerid
			.Name = "MasterCustomerId" 
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Customer ID"
			.Description = "This value property displays the customer ID."
			.IsValueType = True
			.IsRequired = True
			 
			' The maximum length is read from the runtime parameters when the schema is built. It
			' therefore follows the configured customer id length rather than a number fixed in
			' this code.
			.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			' Together with the Uppercase rule above, these settings ask for the id to be padded
			' at the front with the character "0". Because PaddingPrefix is empty, no extra
			' leading text is configured.
			.PaddingDirection = StringPaddingDirectionEnum.Front
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "CUSTOMER_ID"
 		End With

		objSchema.Add(propInfomastercustomerid)


		' ********************************
		' * Sub ID 
		' ********************************
		Dim propInfosubcustomerid As New Core.IntegerValuePropertyInfo

 		With propInfosubcustomerid
			.Name = "SubCustomerId" 
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type	= GetType(Integer)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Sub ID"
			.Description = "This value property displays the sub ID."
			.IsValueType = True
			.IsRequired = True
			 
            ' SubCustomerId defaults to 0 and is bounded to 0 through 999, so a value of 1000 lies
            ' outside the declared range.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "SUB_SEQUENCE"
 		End With

		objSchema.Add(propInfosubcustomerid)


		' ********************************
		' * Address ID 
		' ********************************
		Dim propInfocustomeraddressid As New Core.LongValuePropertyInfo

 		With propInfocustomeraddressid
			.Name = "CustomerAddressId" 
			.ColumnName = "CUS_ADDRESS_ID"
			.Type	= GetType(Long)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Address ID"
			.Description = "This value property displays the customer address ID."
			.IsValueType = True
			.IsRequired = True

            ' CustomerAddressId has the same bounds as the history id and also defaults to 0. It
            ' has no KeyPosition, so it is not part of the record key.
            .DefaultValue = 0
            .MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "NUMERIC_ID"
 		End With

		objSchema.Add(propInfocustomeraddressid)


		' ********************************
		' * New Address 1 
		' ********************************
		Dim propInfonewaddress1 As New Core.StringValuePropertyInfo

 		With propInfonewaddress1
			' All four new address lines share MaxLength 80 and the ADDRESS_LINE type reference.
			' The attention, personal and job title lines reuse the same length and reference.
			.Name = "NewAddress1" 
			.ColumnName = "NEW_ADDRESS_1"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Address 1"
			.Description = "This value property displays the first line of the customer address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewaddress1)


		' ********************************
		' * New Address 2 
		' ********************************
		Dim propInfonewaddress2 As New Core.StringValuePropertyInfo

 		With propInfonewaddress2
			.Name = "NewAddress2" 
			.ColumnName = "NEW_ADDRESS_2"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Address 2"
			.Description = "This value property displays the second line of the customer address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewaddress2)


		' ********************************
		' * New Address 3 
		' ********************************
		Dim propInfonewaddress3 As New Core.StringValuePropertyInfo

 		With propInfonewaddress3
			.Name = "NewAddress3" 
			.ColumnName = "NEW_ADDRESS_3"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Address 3"
			.Description = "This value property displays the third line of the customer address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewaddress3)


		' ********************************
		' * New Address 4 
		' ********************************
		Dim propInfonewaddress4 As New Core.StringValuePropertyInfo

 		With propInfonewaddress4
			.Name = "NewAddress4" 
			.ColumnName = "NEW_ADDRESS_4"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Address 4"
			.Description = "This value property displays the fourth line of the customer address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewaddress4)


		' ********************************
		' * New City
		' ********************************
		Dim propInfonewcity As New Core.StringValuePropertyInfo

 		With propInfonewcity
			.Name = "NewCity" 
			.ColumnName = "NEW_CITY"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New City"
			.Description = "This value property displays the new city."
			.IsValueType = True
			 
			.MaxLength = 40
			' City values use first-letter-of-each-word capitalisation. Country codes further down
			' are fully upper-cased instead.
			.Capitalization = CapitalizationRuleEnum.FirstLetterOfEachWord
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_CITY"
 		End With

		objSchema.Add(propInfonewcity)


		' ********************************
		' * New State 
		' ********************************
		Dim propInfonewstate As New Core.StringValuePropertyInfo

 		With propInfonewstate
			.Name = "NewState" 
			.ColumnName = "NEW_STATE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New State"
			.Description = "This value property displays the new state."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			' This property uses the generic varchar type reference instead of a named one such as
			' ADDRESS_LINE. Several other string properties below do the same.
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewstate)


		' ********************************
		' * New Postal Code
		' ********************************
		Dim propInfonewpostalcode As New Core.StringValuePropertyInfo

 		With propInfonewpostalcode
			.Name = "NewPostalCode" 
			.ColumnName = "NEW_POSTAL_CODE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Postal Code"
			.Description = "This value property displays the new postal code."
			.IsValueType = True
			 
			' Postal codes are capped at 15 characters, the shortest string limit in this schema
			' after the five-character country codes.
			.MaxLength = 15
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewpostalcode)


		' ********************************
		' * New Mail Stop
		' ********************************
		Dim propInfonewmailstop As New Core.StringValuePropertyInfo

 		With propInfonewmailstop
			.Name = "NewMailStop" 
			.ColumnName = "NEW_MAIL_STOP"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Mail Stop"
			.Description = "This value property displays the new mail stop."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewmailstop)


		' ********************************
		' * New Country
		' ********************************
		Dim propInfonewcountrycode As New Core.StringValuePropertyInfo

 		With propInfonewcountrycode
			.Name = "NewCountryCode" 
			.ColumnName = "NEW_COUNTRY_CODE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Country"
			.Description = "This value property displays the new country code."
            .IsValueType = True

            ' Country codes are limited to five characters and upper-cased. The old country code
            ' further down uses the same settings.
            .MaxLength = 5
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Friend
			.TypeRef = "COUNTRY_CODE"
 		End With

		objSchema.Add(propInfonewcountrycode)


		' ********************************
		' * Description 
		' ********************************
		Dim propInfonewcountrydesc As New Core.StringValuePropertyInfo

 		With propInfonewcountrydesc
			.Name = "NewCountryDescription" 
			.ColumnName = "NEW_COUNTRY_DESCR"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			' The caption is the bare word "Description", the same as on OldCountryDescription.
			' The two properties can only be told apart by Name and ColumnName, not by caption.
			.Caption = "Description"
			.Description = "This value property displays the new description field contents."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewcountrydesc)


		' ********************************
		' * New County
		' ********************************
		Dim propInfonewcounty As New Core.StringValuePropertyInfo

 		With propInfonewcounty
			.Name = "NewCounty" 
			.ColumnName = "NEW_COUNTY"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New County"
			.Description = "This value property displays the name of the new country."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewcounty)


		' ********************************
		' * New Address Label
		' ********************************
		Dim propInfonewaddresslabel As New Core.StringValuePropertyInfo

 		With propInfonewaddresslabel
			.Name = "NewAddressLabel" 
			.ColumnName = "NEW_ADDRESS_LABEL"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Address Label"
			.Description = "This value property displays the new address label."
			.IsValueType = True
			 
			' The address label allows up to 600 characters, the largest MaxLength in the schema,
			' shared only with OldAddressLabel.
			.MaxLength = 600
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewaddresslabel)


		' ********************************
		' * New Name
		' ********************************
		Dim propInfonewlabelname As New Core.StringValuePropertyInfo

 		With propInfonewlabelname
			.Name = "NewLabelName" 
			.ColumnName = "NEW_LABEL_NAME"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Name"
			.Description = "This value property displays the new name."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfonewlabelname)


		' ********************************
		' * New Company
		' ********************************
		Dim propInfonewcompanyname As New Core.StringValuePropertyInfo

 		With propInfonewcompanyname
			.Name = "NewCompanyName" 
			.ColumnName = "NEW_COMPANY_NAME"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Company"
			.Description = "This value property displays the new company name."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			' The company name uses the FULL_NAME type reference rather than ADDRESS_LINE, even
			' though its length matches the address lines.
			.TypeRef = "FULL_NAME"
 		End With

		objSchema.Add(propInfonewcompanyname)


		' ********************************
		' * New Attention Line
		' ********************************
		Dim propInfonewattentionline As New Core.StringValuePropertyInfo

 		With propInfonewattentionline
			.Name = "NewAttentionLine" 
			.ColumnName = "NEW_ATTENTION_LINE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Attention Line"
			.Description = "This value property displays the new attention line."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewattentionline)


		' ********************************
		' * New Personal Line
		' ********************************
		Dim propInfonewpersonalline As New Core.StringValuePropertyInfo

 		With propInfonewpersonalline
			.Name = "NewPersonalLine" 
			.ColumnName = "NEW_PERSONAL_LINE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Personal Line"
			.Description = "This value property displays the new personal line."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewpersonalline)


		' ********************************
		' * New Job Title
		' ********************************
		Dim propInfonewjobtitle As New Core.StringValuePropertyInfo

 		With propInfonewjobtitle
			.Name = "NewJobTitle" 
			.ColumnName = "NEW_JOB_TITLE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Job Title"
			.Description = "This value property displays the new job title."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfonewjobtitle)


		' ********************************
		' * Old Address 1 
		' ********************************
		Dim propInfooldaddress1 As New Core.StringValuePropertyInfo

 		' From here the Old properties mirror the New ones field for field, with the same lengths
 		' and capitalisation rules, so both halves of a history row have the same shape.
 		With propInfooldaddress1
			.Name = "OldAddress1" 
			.ColumnName = "OLD_ADDRESS_1"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Address 1"
			.Description = "This value property displays the first line of the old address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldaddress1)


		' ********************************
		' * Old Address 2 
		' ********************************
		Dim propInfooldaddress2 As New Core.StringValuePropertyInfo

 		With propInfooldaddress2
			.Name = "OldAddress2" 
			.ColumnName = "OLD_ADDRESS_2"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Address 2"
			.Description = "This value property displays the second line of the old address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldaddress2)


		' ********************************
		' * Old Address 3 
		' ********************************
		Dim propInfooldaddress3 As New Core.StringValuePropertyInfo

 		With propInfooldaddress3
			.Name = "OldAddress3" 
			.ColumnName = "OLD_ADDRESS_3"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Address 3"
			.Description = "This value property displays the third line of the old address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldaddress3)


		' ********************************
		' * Old Address 4
		' ********************************
		Dim propInfooldaddress4 As New Core.StringValuePropertyInfo

 		With propInfooldaddress4
			.Name = "OldAddress4" 
			.ColumnName = "OLD_ADDRESS_4"
			.Type	= GetType(String) 

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Address 4"
			.Description = "This value property displays the fourth line of the old address."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldaddress4)


		' ********************************
		' * Old City
		' ********************************
		Dim propInfooldcity As New Core.StringValuePropertyInfo

 		With propInfooldcity
			.Name = "OldCity" 
			.ColumnName = "OLD_CITY"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old City"
			.Description = "This value property displays the old city name."
			.IsValueType = True
			 
			.MaxLength = 40
			' Like NewCity, the old city is capitalised at the first letter of each word and
			' capped at 40 characters.
			.Capitalization = CapitalizationRuleEnum.FirstLetterOfEachWord
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_CITY"
 		End With

		objSchema.Add(propInfooldcity)


		' ********************************
		' * Old State 
		' ********************************
		Dim propInfooldstate As New Core.StringValuePropertyInfo

 		With propInfooldstate
			.Name = "OldState" 
			.ColumnName = "OLD_STATE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old State"
			.Description = "This value property displays the old state."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfooldstate)


		' ********************************
		' * Old Postal Code
		' ********************************
		Dim propInfooldpostalcode As New Core.StringValuePropertyInfo

 		With propInfooldpostalcode
			.Name = "OldPostalCode" 
			.ColumnName = "OLD_POSTAL_CODE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Postal Code"
			.Description = "This value property displays the old postal code."
			.IsValueType = True
			 
			.MaxLength = 15
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "POSTAL_CODE"
 		End With

		objSchema.Add(propInfooldpostalcode)


		' ********************************
		' * Old Mail Stop
		' ********************************
		Dim propInfooldmailstop As New Core.StringValuePropertyInfo

 		With propInfooldmailstop
			.Name = "OldMailStop" 
			.ColumnName = "OLD_MAIL_STOP"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Mail Stop"
			.Description = "This value property displays the old mail stop."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfooldmailstop)


		' ********************************
		' * Old Country
		' ********************************
		Dim propInfooldcountrycode As New Core.StringValuePropertyInfo

 		With propInfooldcountrycode
			.Name = "OldCountryCode" 
			.ColumnName = "OLD_COUNTRY_CODE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Country"
			.Description = "This value property displays the old country code."
			.IsValueType = True
			 
			.MaxLength = 5
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "COUNTRY_CODE"
 		End With

		objSchema.Add(propInfooldcountrycode)


		' ********************************
		' * description
		' ********************************
		Dim propInfooldcountrydescription As New Core.StringValuePropertyInfo

 		With propInfooldcountrydescription
			.Name = "OldCountryDescription" 
			.ColumnName = "OLD_COUNTRY_DESCR"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Description"
			.Description = "This value property displays a description of the old country."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfooldcountrydescription)


		' ********************************
		' * Old County
		' ********************************
		Dim propInfooldcounty As New Core.StringValuePropertyInfo

 		With propInfooldcounty
			.Name = "OldCounty" 
			.ColumnName = "OLD_COUNTY"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old County"
			.Description = "This value property displays the old country name."
			.IsValueType = True
			 
			.MaxLength = 40
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfooldcounty)


		' ********************************
		' * Old Address Label
		' ********************************
		Dim propInfooldaddresslabel As New Core.StringValuePropertyInfo

 		With propInfooldaddresslabel
			.Name = "OldAddressLabel" 
			.ColumnName = "OLD_ADDRESS_LABEL"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Address Label"
			.Description = "This value property displays the old address label."
			.IsValueType = True
			 
			' The same 600-character ceiling as NewAddressLabel applies here.
			.MaxLength = 600
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "varchar"
 		End With

		objSchema.Add(propInfooldaddresslabel)


		' ********************************
		' * Old Name
		' ********************************
		Dim propInfooldlabelname As New Core.StringValuePropertyInfo

 		With propInfooldlabelname
			.Name = "OldLabelName" 
			.ColumnName = "OLD_LABEL_NAME"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Name"
			.Description = "This value property displays the old label name."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "FULL_NAME"
 		End With

		objSchema.Add(propInfooldlabelname)


		' ********************************
		' * Old Company
		' ********************************
		Dim propInfooldcompanyname As New Core.StringValuePropertyInfo

 		With propInfooldcompanyname
			.Name = "OldCompanyName" 
			.ColumnName = "OLD_COMPANY_NAME"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Company"
			.Description = "This value property displays the old company name."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "FULL_NAME"
 		End With

		objSchema.Add(propInfooldcompanyname)


		' ********************************
		' * Old Attention Line
		' ********************************
		Dim propInfooldattentionline As New Core.StringValuePropertyInfo

 		With propInfooldattentionline
			.Name = "OldAttentionLine" 
			.ColumnName = "OLD_ATTENTION_LINE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Attention Line"
			.Description = "This value property displays the old attention line."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldattentionline)


		' ********************************
		' * Old Personal Line
		' ********************************
		Dim propInfooldpersonalline As New Core.StringValuePropertyInfo

 		With propInfooldpersonalline
			' Code that reads this property by name must use the exact string "OldPesonalLine",
			' and the column it maps to is OLD_PESONAL_LINE.
			.Name = "OldPesonalLine" 
			.ColumnName = "OLD_PESONAL_LINE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Personal Line"
			.Description = "This value property displays the old personal line."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "ADDRESS_LINE"
 		End With

		objSchema.Add(propInfooldpersonalline)


		' ********************************
		' * Old Job Title
		' ********************************
		Dim propInfooldjobtitle As New Core.StringValuePropertyInfo

 		With propInfooldjobtitle
			.Name = "OldJobTitle" 
			.ColumnName = "OLD_JOB_TITLE"
			.Type	= GetType(String)  

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Job Title"
			.Description = "This value property displays the old job title."
			.IsValueType = True
			 
			.MaxLength = 80
			.AccessModifier = AccessModifiers.Friend 
			.TypeRef = "ADDRESS_LINE"
		End With

		objSchema.Add(propInfooldjobtitle)

		' The four audit properties follow: who added the row and when, then who last changed it
		' and when. AddedBy is the only one of the four marked required.
		Dim propInfoaddedby As New Core.StringValuePropertyInfo

		With propInfoaddedby
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person that added the record."
			.IsValueType = True
			.IsRequired = True

			.MaxLength = 20
			' User ids in both AddedBy and ChangedBy are capped at 20 characters and upper-cased,
			' and both carry the USER_ID type reference.
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "USER_ID"
		End With

		objSchema.Add(propInfoaddedby)

		' Date properties use DateValuePropertyInfo with the DateTime type. No MaxLength or range
		' is set on them.
		Dim propInfoaddedon As New Core.DateValuePropertyInfo

		With propInfoaddedon
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the record that was added."
			.IsValueType = True

			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "datetime"
		End With

		objSchema.Add(propInfoaddedon)

		Dim propInfochangedby As New Core.StringValuePropertyInfo

		With propInfochangedby
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True


			' ChangedBy has the same length and capitalisation as AddedBy but lacks IsRequired, so
			' a record that was never modified can leave it empty.
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "USER_ID"
		End With

		objSchema.Add(propInfochangedby)

		Dim propInfochangedon As New Core.DateValuePropertyInfo

		With propInfochangedon
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True

			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "datetime"
		End With

		objSchema.Add(propInfochangedon)

		Dim propInfoconcurrencyid As New Core.LongValuePropertyInfo

		With propInfoconcurrencyid
            .Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)

			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
			.IsValueType = True

			' The concurrency id defaults to 0 and shares the twelve-digit upper bound of the ids.
			' It is neither required nor part of the key.
			.DefaultValue =	0	
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Friend
			.TypeRef = "CONCURRENCY_ID"
		End With

		objSchema.Add(propInfoconcurrencyid)

		' ********************************
		' * Address Type
		' ********************************
		Dim propInfoaddresstype As New Core.CodePropertyInfo

 		' Code properties differ from value properties. They use CodePropertyInfo with
 		' Core.AppCode as the type and carry CodeParameters instead of lengths or ranges.
 		With propInfoaddresstype
			.Name = "AddressTypeCode" 
			.ColumnName = "ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)
			.Caption = "Address Type"
			.Description = "This code property displays the Address Type code."
			' AddressTypeCode is the only code property marked required. The new and old type and
			' status codes below may be left unset.
			.IsRequired = True
			.AccessModifier = AccessModifiers.Friend
			' Each code property receives two CodeParameters. Subsystem is always "CUS", while
			' Type is "ADDRESS_TYPE" for type codes and "ADDRESS_STATUS" for status codes.
			.Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_TYPE", False))
		End With

		objSchema.Add(propInfoaddresstype)

		' ********************************
		' * New Address Type
		' ********************************
		Dim propInfonewtype As New Core.CodePropertyInfo

 		With propInfonewtype
			.Name = "NewAddressTypeCode" 
			.ColumnName = "NEW_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)
			.Caption = "New Address Type"
			.Description = "This code property displays the New Address Type code."
			.AccessModifier = AccessModifiers.Friend
			.Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
			' The new address type uses the same two parameters as AddressTypeCode, so both draw
			' on the same qualified code set.
			.Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_TYPE", False))
		End With

		objSchema.Add(propInfonewtype)


		' ********************************
		' * New Address Status
		' ********************************
		Dim propInfonewaddressstatus As New Core.CodePropertyInfo

 		With propInfonewaddressstatus
			.Name = "NewAddressStatusCode" 
			.ColumnName = "NEW_ADDRESS_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
			.Type = GetType(Core.AppCode)
			.Caption = "New Address Status"
			.Description = "This code property displays the New Address Status code."
			.AccessModifier = AccessModifiers.Friend
			.Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
			' Status codes switch the Type parameter to "ADDRESS_STATUS" while keeping the "CUS"
			' subsystem.
			.Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_STATUS", False))
		End With

		objSchema.Add(propInfonewaddressstatus)


		' ********************************
		' * Old Address Type
		' ********************************
		Dim propInfooldaddresstype As New Core.CodePropertyInfo

 		With propInfooldaddresstype
			.Name = "OldAddressTypeCode" 
			.ColumnName = "OLD_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)
			.Caption = "Old Address Type"
			.Description = "This code property displays the Old Address Type code."
			.AccessModifier = AccessModifiers.Friend
			.Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_TYPE", False))
		End With

		objSchema.Add(propInfooldaddresstype)


		' ********************************
		' * Old Address Status
		' ********************************
		Dim propInfooldaddressstatus As New Core.CodePropertyInfo

 		With propInfooldaddressstatus
			.Name = "OldAddressStatusCode" 
			.ColumnName = "OLD_ADDRESS_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)
			.Caption = "Old Address Status"
			.Description = "This code property displays the Old Address Status code."
			.AccessModifier = AccessModifiers.Friend
			.Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_STATUS", False))
		End With

		objSchema.Add(propInfooldaddressstatus)


		' ApplicationEventDetails is a related list rather than a column. It has no ColumnName and
		' IsValueType is False, and its content is described entirely by the Relationship
		' settings.
		Dim propInfoisapplicationeventdetails As New Core.ListPropertyInfo
		With propInfoisapplicationeventdetails
			.Name = "ApplicationEventDetails"
			' Both the property type and the relationship's target collection interface are
			' IApplicationEventDetails.
			.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventDetails)
			.PropertyType = PropertyTypeEnum.List
			.Caption = ""
            .Description = "This list property displays application level events generated, which are then linked to this Address History Id. "
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationEventDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
            ' The single RelationshipPair matches CustomerAddressHistoryId on this record to the
            ' property of the same name on the target collection. Related event details are
            ' therefore tied to this record's key.
            .Relationship.Add(New Core.RelationshipPair("CustomerAddressHistoryId", "CustomerAddressHistoryId", True, ValuePropogationFlags.Any))
			' The relationship is declared as an association between the history record and its
			' event details.
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.Friend
		End With
		objSchema.Add(propInfoisapplicationeventdetails)


		' ********************************
		' * New Formatted Address 
		' ********************************
		Dim propInfonewformattedaddress As New Core.StringValuePropertyInfo

 		' No ColumnName is set, so unlike the properties above this value maps to no column of
 		' CUS_ADDRESS_HISTORY. It is a plain string with no MaxLength.
 		With propInfonewformattedaddress
			.Name = "NewFormattedAddress" 
			.Type	= GetType(String)  
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "New Formatted Address"
			.Description = "This transient property displays the formatted address for the new address."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Friend
		End With

		objSchema.Add(propInfonewformattedaddress)

		' ********************************
		' * Old Formatted Address 
		' ********************************
		Dim propInfooldformattedaddress As New Core.StringValuePropertyInfo

 		' The old formatted address is likewise unmapped and carries no length limit, matching
 		' NewFormattedAddress.
 		With propInfooldformattedaddress
			.Name = "OldFormattedAddress" 
			.Type	= GetType(String)  
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Old Formatted Address"
			.Description = "This transient property displays the formatted address for the old address."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Friend
		End With

		objSchema.Add(propInfooldformattedaddress)


 		' ********************************
		' * Save the Schema in the Schemas collection 
		' ********************************
		Schemas.Add(objSchema)

	End Sub

	''' <summary>
	''' Shared, so binding code can obtain the property descriptors of the item type without a
	''' collection instance.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection 

		'Return the property descriptors from the associated object type 
		Dim objectType as Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddressHistory)) 
		' FlattenHierarchy lets GetMethod find a public Shared PropertyDescriptors declared on a
		' base class of the item type, not only on the item type itself.
		Dim method as System.Reflection.MethodInfo = objectType.GetMethod("PropertyDescriptors", (System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy )) 
		If method is Nothing Then 
			' When the item type exposes no such method, the standard TypeDescriptor description
			' of its properties is returned instead.
			Return System.ComponentModel.TypeDescriptor.GetProperties(objectType) 
		Else 
			' Invoke receives Nothing as the target because the method is Shared, and Nothing as
			' the argument list, so the method found must take no parameters. Its result is cast
			' to PropertyDescriptorCollection.
			Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection) 
		End If 

	End Function 

End Class
End Namespace
