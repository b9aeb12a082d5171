' Keeps a typed, data-bindable list of marketing prospects and describes, as metadata, how each
' prospect maps to the MKT_PROSPECT table and links to customer, postal, list, mail and activity
' data. The typed members cast or forward to BusinessObjectCollection, so storing, loading and
' tracking items happen in the base. InitializeClass fills the interface and concrete-type fields.
' InitializeSchema then reads _ListInterface to name the schema it builds and registers in the
' shared Schemas. Nothing in this class calls either override, so when they run is set outside it.
' The shared PropertyDescriptors resolves the same concrete item type through
' App.GetAPITypeForInterface and gives UI binding its property list.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MarketingInfo

  ''' <summary>
  ''' A bindable, serializable collection of marketing prospects. Its schema maps each item to
  ''' MKT_PROSPECT and links it to companies, postal data, lists, mail details and activities.
  ''' </summary>
  <Serializable(), System.ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of MarketingProspect objects.")>
  Public Class MarketingProspects
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingProspects


    ''' <summary>
    ''' Builds an empty collection with no name, organisation or parent. Because no name reaches the
    ''' base here, InitializeClass's fallback name applies whenever Me.Name is still empty by the
    ''' time it runs.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
      ' OrgId and OrgUnitId go to the base unchanged. Nothing in this class reads them, and
      ' Fill(ProspectId) adds no organisation criterion of its own.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ByVal ParentObject As CALNENIX.API.Core.IbusinessObject)
      ' The name and owning business object go straight to the base. This is the only constructor
      ' that supplies a name, which is the case the empty-name check in InitializeClass is written
      ' to keep.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Passes the serialization state to the base so an instance of this Serializable collection
    ''' can be rebuilt.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up names and types for the base collection. The name falls back to "MarketingProspects"
    ''' only when it is empty, so a name passed to the (Name, ParentObject) constructor is kept.
    ''' Each interface field is assigned before the line that looks up its concrete type from it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "MarketingProspects"
      ' The namespace value matches the MarketingInfo namespace this class is declared in. It is
      ' set on every call, whatever the name turned out to be.
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
      _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingProspects)
      ' PropertyDescriptors uses the same App.GetAPITypeForInterface lookup for the item
      ' interface, so the item type chosen here and the one used for UI binding come from one
      ' mapping. If that mapping changes, both follow it.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingProspect)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' An index outside 0 to Count - 1 returns Nothing instead of throwing. For example, with 3
    ''' items both -1 and 3 give Nothing, so callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingProspect Implements CALNENIX.API.MarketingInfo.IMarketingProspects.Item
      Get
        ' CType is a reference conversion on the object the base stores. If an item in the list
        ' did not implement IMarketingProspect, this would throw InvalidCastException rather than
        ' return Nothing, because only the range check leads to Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingProspect)
        Return Nothing
      End Get
    End Property


    ''' <summary>
    ''' Reset clears any earlier criteria so only the ProspectId filter applies to this fill. The
    ''' parameterless Fill then loads using that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ProspectId As String) Implements CALNENIX.API.MarketingInfo.IMarketingProspects.Fill
      Filter.Reset()
      ' The key "ProspectId" is the schema property Name defined in InitializeSchema, not the
      ' column PROSPECT_ID. The value is added as given: no padding, prefix or length rule from
      ' the schema is applied here before the fill.
      Filter.Add("ProspectId", ProspectId)
      ' This calls the base Fill with no arguments. Declaring this method Overloads hides by
      ' signature, so the parameterless base overload stays reachable alongside this one, both
      ' here and for callers.
      Fill()
    End Sub



    ''' <summary>
    ''' Returns Count - 1 as the new item's index. This relies on the base appending at the end. For
    ''' example, adding to a collection of 2 returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.MarketingInfo.IMarketingProspect) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingProspects.Add
      ' No check for an item that is already in the list is made here. Whether a duplicate is
      ' refused or stored twice is decided by the base Add, and the returned index follows
      ' whatever the base did.
      MyBase.Add(Item)

      Return Me.Count - 1

    End Function
    Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingProspect Implements CALNENIX.API.MarketingInfo.IMarketingProspects.AddNew
      ' Unlike CreateNew, this sets no IsNewObjectFlag itself and only casts what the base AddNew
      ' returns. Any flagging or attaching of the new item is left entirely to the base.
      Return CType(MyBase.AddNew, CALNENIX.API.MarketingInfo.IMarketingProspect)
    End Function
    ''' <summary>
    ''' IsNewObjectFlag is set here on the object from BaseCreateNew, so the returned prospect is
    ''' marked as new.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingProspect Implements CALNENIX.API.MarketingInfo.IMarketingProspects.CreateNew
      ' The code assumes BaseCreateNew returns an object. Nothing here would raise
      ' NullReferenceException at the flag assignment on the next line before the cast is reached.
      Dim oItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew

      oItem.IsNewObjectFlag = True
      Return CType(oItem, CALNENIX.API.MarketingInfo.IMarketingProspect)
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.MarketingInfo.IMarketingProspect) Implements CALNENIX.API.MarketingInfo.IMarketingProspects.Remove
      ' Removal is by object reference through the base. The typed parameter only narrows what
      ' callers may pass, and no cast is needed on the way in.
      MyBase.Remove(Item)
    End Sub


    ''' <summary>
    ''' Builds the column, lookup and relationship metadata for MKT_PROSPECT and registers it in the
    ''' shared Schemas. Each property info is created with New before it is filled and added.
    ''' Because of that, reusing a variable for several properties leaves the ones already added
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oProperty As StringValuePropertyInfo
      Dim oDateProperty As DateValuePropertyInfo
      Dim oStringProperty, oStringProperty1, oStringProperty2, oStringProperty3 As StringValuePropertyInfo
      Dim oDateProperty1 As DateValuePropertyInfo
      Dim oCodeProperty As CodePropertyInfo
      Dim oListProperty As ListPropertyInfo
      Dim oCodeProperty1 As CodePropertyInfo
      Dim oBooleanProperty As BooleanValuePropertyInfo
      Dim oStringProperty4, oStringProperty5 As StringValuePropertyInfo
      Dim oDateProperty2 As DateValuePropertyInfo
      Dim oStringProperty6 As StringValuePropertyInfo
      Dim oListProperty1 As ListPropertyInfo
      Dim oStringProperty7 As StringValuePropertyInfo
      Dim oListProperty2 As ListPropertyInfo
      Dim oStringProperty8, oStringProperty9 As StringValuePropertyInfo
      Dim oIntProperty As IntegerValuePropertyInfo
      Dim oLongProperty As LongValuePropertyInfo
      Dim oStringProperty10 As StringValuePropertyInfo
      Dim oCodeProperty2 As CodePropertyInfo
      Dim oStringProperty11, oStringProperty12 As StringValuePropertyInfo
      Dim oCodeProperty3 As CodePropertyInfo
      Dim oListProperty3 As ListPropertyInfo
      Dim oCodeProperty4 As CodePropertyInfo
      Dim oStringProperty13, oStringProperty14 As StringValuePropertyInfo
      Dim oCodeProperty5, oCodeProperty6 As CodePropertyInfo
      Dim oStringProperty15, oStringProperty16, oStringProperty17, oStringProperty18, oStringProperty19, oStringProperty20, oStringProperty21 As StringValuePropertyInfo
      Dim oBooleanProperty1, oBooleanProperty2 As BooleanValuePropertyInfo
      Dim oCodeProperty7 As CodePropertyInfo
      Dim oStringProperty22, oStringProperty23, oStringProperty24, oStringProperty25 As StringValuePropertyInfo
      Dim oListProperty4 As ListPropertyInfo
      Dim oStringProperty26 As StringValuePropertyInfo
      Dim oListProperty5, oListProperty6, oListProperty7, oListProperty8 As ListPropertyInfo
      Dim oStringProperty27, oStringProperty28 As StringValuePropertyInfo
      Dim oCodeProperty8, oCodeProperty9 As CodePropertyInfo
      Dim oStringProperty29 As StringValuePropertyInfo
      Dim oCodeProperty10 As CodePropertyInfo
      ' A fresh Schema is created on each call. It is not visible to anything else until the
      ' single Schemas.Add at the end, so a failure part way through leaves nothing registered
      ' from this call.
      Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      ' The schema is named after _ListInterface. That field is set in InitializeClass, so this
      ' method depends on InitializeClass having run first.
      oSchema.Name = _ListInterface.FullName

      ' ItemCaption names one item, while the schema Name is the collection interface's full name.
      ' The table name is the one every ColumnName below refers to.
      oSchema.ItemCaption = "Marketing Prospect"
      oSchema.TableName = "MKT_PROSPECT"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The variable oStringProperty is later given new instances for AttentionLine, PostalCode,
      ' AddedBy, ChangedBy and DeliveryPointValidationFootnote. Each of those blocks starts with
      ' New, so this ProspectId definition is not touched by them.
      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "ProspectId"
        .ColumnName = "PROSPECT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Prospect ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        ' ProspectId is both auto-numbered and generated up front. It is also the only property
        ' with a KeyPosition, so it is this table's whole key. The child relationships further
        ' down use SetOnNew to propagate it.
        .IsAutoNumbered = True : .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        ' The length comes from the runtime CustomerIDLength parameter rather than a constant.
        ' CompanyMasterCustomer uses the same parameter, so one setting governs both columns.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        ' Fixed capitalization, left padding with "0" and the "P" prefix make up the formatting
        ' rules for the key. CompanyMasterCustomer repeats all of them except the prefix.
        .Capitalization = CapitalizationRuleEnum.Fixed
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        ' Padding is to the left with "0". The prefix "P" is set only on this ID;
        ' CompanyMasterCustomer sets an empty prefix.
        .PaddingPrefix = "P"
        .AccessModifier = AccessModifiers.Public
        ' TypeRef "CUSTOMER_ID" is shared with CompanyMasterCustomer, even though this column is
        ' the prospect's own key and that one points at a customer.
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oStringProperty)


      ' SearchName is one of the seven pairs the CustomerInfo relationship uses to match
      ' customers. Changing its Name would also require changing that relationship, because pairs
      ' refer to properties by name.
      oStringProperty15 = New StringValuePropertyInfo
      With oStringProperty15
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Search Name"
        .Description = "This value property displays the search name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 80
        .Capitalization = CapitalizationRuleEnum.Fixed
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty15)

      ' The caption shown for LabelName is "Prospect", not a label wording, so UI built from this
      ' schema presents it as the prospect's name. It is required and is also one of the
      ' CustomerInfo match pairs.
      oStringProperty13 = New StringValuePropertyInfo
      With oStringProperty13
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Prospect"
        .Description = "This value property displays the prospects name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty13)

      ' FirstName is optional, yet it is still one of the CustomerInfo pairs, so a prospect with
      ' no first name still takes part in that match with an empty value.
      oStringProperty18 = New StringValuePropertyInfo
      With oStringProperty18
        .Name = "FirstName"
        .ColumnName = "FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "First Name"
        .Description = "This value property displays the first name."
        .IsValueType = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty18)

      ' MiddleName is neither searchable nor part of the CustomerInfo pairs, unlike FirstName and
      ' LastName, and it sets no capitalization rule.
      oStringProperty8 = New StringValuePropertyInfo
      With oStringProperty8
        .Name = "MiddleName"
        .ColumnName = "MIDDLE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Middle Name"
        .Description = "This value property displays the middle name."
        .IsValueType = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty8)

      oStringProperty25 = New StringValuePropertyInfo
      With oStringProperty25
        .Name = "LastName"
        .ColumnName = "LAST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Last Name"
        .Description = "This value property displays the last name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 60
        ' LastName uses NameProper capitalization. SearchName and ProspectId use Fixed, and
        ' FirstName and MiddleName set no rule.
        .Capitalization = CapitalizationRuleEnum.NameProper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "LAST_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty25)

      ' CompanyMasterCustomer is not required. Together with CompanyInfo's MinOccurs of 0, a
      ' prospect can exist with no company at all.
      oStringProperty9 = New StringValuePropertyInfo
      With oStringProperty9
        .Name = "CompanyMasterCustomer"
        .ColumnName = "COMPANY_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Company ID"
        .Description = "This value property displays the company's customer ID."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Fixed
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty9)


      ' CompanySubCustomer is an Integer while its partner CompanyMasterCustomer is a String. For
      ' example, 1000 is rejected by the range below and 0 is allowed.
      oIntProperty = New IntegerValuePropertyInfo
      With oIntProperty
        .Name = "CompanySubCustomer"
        .ColumnName = "COMPANY_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the company's subcustomer ID."
        .IsValueType = True
        ' The sub-customer number is limited to 0 to 999. CompanyInfo pairs it with
        ' CompanyMasterCustomer.
        .MinValue = 0 : .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oIntProperty)


      ' CompanyName is a column of its own on the prospect row and is not part of the CompanyInfo
      ' join, so it is not kept in step with the linked customer by anything in this schema.
      oStringProperty10 = New StringValuePropertyInfo
      With oStringProperty10
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Company"
        .Description = "This value property displays the company's name."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty10)


      ' AttentionLine, PersonalLine, JobTitle and MailStop share TypeRef ADDRESS_LINE and an
      ' 80-character limit. Of the four, only JobTitle is marked for advanced search.
      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "AttentionLine"
        .ColumnName = "ATTENTION_LINE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Attention Line"
        .Description = "This value property displays the attention line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty)

      ' PersonalLine carries the same settings as AttentionLine. Neither is required, searchable
      ' or given a capitalization rule.
      oStringProperty14 = New StringValuePropertyInfo
      With oStringProperty14
        .Name = "PersonalLine"
        .ColumnName = "PERSONAL_LINE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Personal Line"
        .Description = "This value property displays the personal line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty14)


      ' JobTitle is a free-text line. It is separate from JobFunctionCode further down, and the
      ' schema sets no link between the two.
      oStringProperty20 = New StringValuePropertyInfo
      With oStringProperty20
        .Name = "JobTitle"
        .ColumnName = "JOB_TITLE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job Title"
        .Description = "This value property displays the job title."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty20)

      ' MailStop uses the same address-line settings as the lines above and is not searchable.
      oStringProperty26 = New StringValuePropertyInfo
      With oStringProperty26
        .Name = "MailStop"
        .ColumnName = "MAIL_STOP"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Mail Stop"
        .Description = "This value property displays the mail stop."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty26)

      oStringProperty19 = New StringValuePropertyInfo
      With oStringProperty19
        .Name = "FormattedDetail"
        .ColumnName = "FORMATTED_DETAIL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Formatted Detail"
        .Description = "This value property displays the formatted detail."
        .IsValueType = True
        ' FormattedDetail is required, but FormattedAddress, which has the same 400-character
        ' length, is not.
        .IsRequired = True
        .MaxLength = 400
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty19)

      ' Of the four address lines, only Address1 is marked for advanced search. All four are
      ' optional and limited to 80 characters with TypeRef ADDRESS_LINE.
      oStringProperty1 = New StringValuePropertyInfo
      With oStringProperty1
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 1"
        .Description = "This value property displays the address' first line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty1)


      ' Address2 carries the same settings as Address1 apart from advanced search.
      oStringProperty2 = New StringValuePropertyInfo
      With oStringProperty2
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 2"
        .Description = "This value property displays the address' second line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty2)

      oStringProperty3 = New StringValuePropertyInfo
      With oStringProperty3
        .Name = "Address3"
        .ColumnName = "ADDRESS_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 3"
        .Description = "This value property displays the address' third line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty3)


      ' Address4 reuses the oStringProperty17 variable only here. Its settings match Address2 and
      ' Address3.
      oStringProperty17 = New StringValuePropertyInfo
      With oStringProperty17
        .Name = "Address4"
        .ColumnName = "ADDRESS_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address 4"
        .Description = "This value property displays the address' fourth line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      oSchema.Add(oStringProperty17)


      ' City is the key of the CityInfo relationship. Its NameProper capitalization is the same
      ' rule that State and County use.
      oStringProperty5 = New StringValuePropertyInfo
      With oStringProperty5
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "City"
        .Description = "This value property displays the city."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.NameProper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty5)

      ' State shares TypeRef ADDRESS_CITY and the 40-character limit with City and County.
      ' StateInfo maps it to StateCode on the target, together with CountryCode.
      oStringProperty24 = New StringValuePropertyInfo
      With oStringProperty24
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "State"
        .Description = "This value property displays the state."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.NameProper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty24)

      ' PostalCode's 15-character limit is the narrowest of the address fields above. It is also
      ' the key of PostalCodeInfo, so renaming it would break that relationship.
      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code."
        .IsValueType = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "POSTAL_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty)

      ' The caption is only "Description". A UI that shows captions without the property name
      ' loses the word "country" for this field.
      oStringProperty28 = New StringValuePropertyInfo
      With oStringProperty28
        .Name = "CountryDescription"
        .ColumnName = "COUNTRY_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Description"
        .Description = "This value property displays the country description."
        .IsValueType = True
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty28)

      ' County has the same type, length and capitalization as City and State, but it is not
      ' marked for advanced search and no relationship uses it.
      oStringProperty16 = New StringValuePropertyInfo
      With oStringProperty16
        .Name = "County"
        .ColumnName = "COUNTY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "County"
        .Description = "This value property displays the country."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.NameProper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      oSchema.Add(oStringProperty16)

      ' This block reuses oStringProperty20, which held JobTitle. Because of the New on this line,
      ' JobTitle keeps the settings it was added with.
      oStringProperty20 = New StringValuePropertyInfo
      With oStringProperty20
        .Name = "FormattedAddress"
        .ColumnName = "FORMATTED_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Formatted Address"
        .Description = "This value property displays the formatted address."
        .IsValueType = True
        .MaxLength = 400
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty20)


      ' AddressStatusChangeDate has no range or required flag. The schema does not tie it to
      ' AddressStatusCode, so changing the status does not set this date through anything declared
      ' here.
      oDateProperty1 = New DateValuePropertyInfo
      With oDateProperty1
        .Name = "AddressStatusChangeDate"
        .ColumnName = "ADDRESS_STATUS_CHANGE_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Status Date"
        .Description = "This value property displays the date the address status was changed."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oDateProperty1)


      ' PostalCarrierRoute (4 characters) and PostalDeliveryPoint (6 characters) are plain varchar
      ' with no read-only flags, unlike the lot and FIPS fields further down.
      oStringProperty7 = New StringValuePropertyInfo
      With oStringProperty7
        .Name = "PostalCarrierRoute"
        .ColumnName = "POSTAL_CARRIER_ROUTE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Postal Carrier Route"
        .Description = "This value property displays the postal carrier's route."
        .IsValueType = True
        .MaxLength = 4
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty7)

      oStringProperty12 = New StringValuePropertyInfo
      With oStringProperty12
        .Name = "PostalDeliveryPoint"
        .ColumnName = "POSTAL_DELIVERY_POINT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Postal Delivery Point"
        .Description = "This value property displays the postal delivery point."
        .IsValueType = True
        .MaxLength = 6
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty12)


      ' CongressionalDistrict is the only postal-detail field here marked for advanced search.
      oStringProperty11 = New StringValuePropertyInfo
      With oStringProperty11
        .Name = "CongressionalDistrict"
        .ColumnName = "CONGRESSIONAL_DISTRICT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Congressional District"
        .Description = "This value property displays the congressional district."
        .IsValueType = True
        .MaxLength = 12
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty11)


      ' HomePhone, OfficePhone and Fax allow 100 characters each and have no ValidationExpression,
      ' so only their length is limited by this schema, unlike Email.
      oStringProperty23 = New StringValuePropertyInfo
      With oStringProperty23
        .Name = "HomePhone"
        .ColumnName = "HOME_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Home Phone"
        .Description = "This value property displays the home phone number."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PHONE_NUMBER"
      End With
      oSchema.Add(oStringProperty23)


      oStringProperty4 = New StringValuePropertyInfo
      With oStringProperty4
        .Name = "OfficePhone"
        .ColumnName = "OFFICE_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Office Phone"
        .Description = "This value property displays the office phone number."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PHONE_NUMBER"
      End With
      oSchema.Add(oStringProperty4)

      oStringProperty22 = New StringValuePropertyInfo
      With oStringProperty22
        .Name = "Fax"
        .ColumnName = "FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Fax"
        .Description = "This value property displays the fax number."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PHONE_NUMBER"
      End With
      oSchema.Add(oStringProperty22)

      ' Email is the only property given a ValidationExpression. For example, text with no dot
      ' after the @ fails, because the domain branch needs at least one label followed by a dot. A
      ' final label of five letters fails the 2-to-4 rule, and a final label of two letters
      ' passes.
      oStringProperty21 = New StringValuePropertyInfo
      With oStringProperty21
        .Name = "Email"
        .ColumnName = "EMAIL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Email"
        .Description = "This value property displays the email address."
        .IsValueType = True
        .MaxLength = 100
        ' The pattern allows letters, digits, underscore, hyphen and dot before the @. After the @
        ' it takes either a bracketed run of three numeric groups or one or more dotted labels. It
        ' must end in 2 to 4 letters or 1 to 3 digits, with an optional closing bracket. MaxLength
        ' is checked separately.
        .ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$" 'Email validation
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EMAIL_ADDRESS"
        ' The spelling here is IsAvailableForAdvancedSearch, while earlier blocks use
        ' IsAvailableforAdvancedSearch. Visual Basic ignores case in identifiers, so both set the
        ' same member.
        .IsAvailableForAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty21)


      oLongProperty = New LongValuePropertyInfo
      With oLongProperty
        .Name = "Revenue"
        .ColumnName = "REVENUE"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Revenue"
        .Description = "This value property displays the revenue."
        .IsValueType = True
        ' Revenue is read-only on insert only, so it can be set only when updating an existing
        ' record. Its range of 0 to 9,999,999,999 is beyond Integer, which is why this is a Long.
        .IsReadOnly.OnInsert = True
        .MinValue = 0 : .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COUNT_LARGE"
        .IsAvailableForAdvancedSearch = True
      End With
      oSchema.Add(oLongProperty)


      oLongProperty = New LongValuePropertyInfo
      With oLongProperty
        .Name = "StaffSize"
        .ColumnName = "STAFF_SIZE"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Staff Size"
        .Description = "This value property displays the staff size."
        .IsValueType = True
        ' StaffSize is required, unlike Revenue, and has no read-only rule even though both use
        ' COUNT_LARGE.
        .IsRequired = True
        ' For example, a staff size of 10,000,000,000 is one above MaxValue and is out of range.
        ' The literal 9999999999 is typed Long by Visual Basic because it is too large for
        ' Integer.
        .MinValue = 0 : .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COUNT_LARGE"
        .IsAvailableForAdvancedSearch = True
      End With
      oSchema.Add(oLongProperty)


      oBooleanProperty = New BooleanValuePropertyInfo
      With oBooleanProperty
        .Name = "AllowSolicitationFlag"
        .ColumnName = "ALLOW_SOLICITATION_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Allow Solicitation"
        .Description = "This value property allows for the setting of the Allow Solicitation flag."
        .IsValueType = True
        ' AllowSolicitationFlag defaults to True, so a new prospect allows solicitation unless it
        ' is changed.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oBooleanProperty)


      ' The schema declares no rule linking SolicitationRemovalDate to AllowSolicitationFlag.
      ' Clearing the flag does not fill this date through anything declared here.
      oDateProperty2 = New DateValuePropertyInfo
      With oDateProperty2
        .Name = "SolicitationRemovalDate"
        .ColumnName = "SOLICITATION_REMOVAL_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Removal Date"
        .Description = "This value property displays the solicitation removal date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oDateProperty2)

      ' Comments allows 2000 characters, the largest limit in this schema, and it is still marked
      ' for advanced search.
      oStringProperty6 = New StringValuePropertyInfo
      With oStringProperty6
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty6)

      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required, but ChangedBy is not, so a record that has never been changed can
        ' leave it empty.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Fixed
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oStringProperty)

      ' AddedOn, ChangedBy and ChangedOn are neither required nor flagged read-only. Only AddedBy
      ' among the four audit columns is required.
      oDateProperty = New DateValuePropertyInfo
      With oDateProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oDateProperty)

      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Fixed
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oStringProperty)

      oDateProperty = New DateValuePropertyInfo
      With oDateProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oDateProperty)


      ' ConcurrencyId is not required and sets no read-only flags here. The twelve-digit limit is
      ' 999,999,999,999.
      oLongProperty = New LongValuePropertyInfo
      With oLongProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' The ConcurrencyId range, 0 to 999,999,999,999, is wider than the count fields above.
        .MinValue = 0 : .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oLongProperty)


      ' Ssn has no ValidationExpression and is not marked for advanced search, so this schema
      ' limits only its length.
      oStringProperty27 = New StringValuePropertyInfo
      With oStringProperty27
        .Name = "Ssn"
        .ColumnName = "SSN"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "SSN"
        .Description = "This value property displays the social security number."
        .IsValueType = True
        ' Eleven characters allows a nine-digit number with two separators.
        .MaxLength = 11
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty27)


      oStringProperty29 = New StringValuePropertyInfo
      With oStringProperty29
        .Name = "NameCredentials"
        .ColumnName = "NAME_CREDENTIALS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Credentials"
        .Description = "This value property displays the prospect's credentials."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableForAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty29)

      ' This block reuses oStringProperty10, which held CompanyName. ListCode's 24 characters are
      ' the key of the ListCodeInfo relationship, so its Name must stay in step with that pair.
      oStringProperty10 = New StringValuePropertyInfo
      With oStringProperty10
        .Name = "ListCode"
        .ColumnName = "LIST_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "List Code"
        .Description = "This value property displays the list code."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableForAdvancedSearch = True
      End With
      oSchema.Add(oStringProperty10)

      oStringProperty24 = New StringValuePropertyInfo
      With oStringProperty24
        .Name = "FIPSCountyNumber"
        .ColumnName = "FIPS_COUNTY_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "FIPS County Number"
        .Description = "This value property displays the FIPS county number."
        .IsValueType = True
        ' FIPSCountyNumber is read-only on both insert and update, so it cannot be set through
        ' this object. The US lot fields and the RDI code below follow the same rule.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 6
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty24)


      ' USLotCode is limited to 6 characters, and USLotSequence and USLotHex to 4 each. All three
      ' carry the same read-only-on-insert-and-update flags as FIPSCountyNumber.
      oStringProperty3 = New StringValuePropertyInfo
      With oStringProperty3
        .Name = "USLotCode"
        .ColumnName = "US_LOT_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "US Lot Code"
        .Description = "This value property displays the US lot code."
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 6
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty3)


      oStringProperty5 = New StringValuePropertyInfo
      With oStringProperty5
        .Name = "USLotSequence"
        .ColumnName = "US_LOT_SEQUENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "US Lot Sequence"
        .Description = "This value property displays the US lot sequence."
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 4
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty5)


      oStringProperty2 = New StringValuePropertyInfo
      With oStringProperty2
        .Name = "USLotHex"
        .ColumnName = "US_LOT_HEX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "US Lot Hex"
        .Description = "The value property displays the US lot hex."
        .IsValueType = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 4
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty2)

      ' No MaxLength is set for this column, unlike the other string columns.
      oStringProperty1 = New StringValuePropertyInfo
      With oStringProperty1
        .Name = "DeliveryPointValidationFootnoteCode"
        .ColumnName = "DPV_FOOTNOTE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "DPV Footnote"
        ' The Description is an empty string, and the caption "DPV Footnote" is the same one used
        ' by the unmapped DeliveryPointValidationFootnote property at the end.
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStringProperty1)


      ' Its Type is CustomerClassCode rather than AppCode, which every other parameterised code
      ' property here uses. The lookup is Subsystem CUS, Type CUSTOMER_CLASS.
      oCodeProperty = New CodePropertyInfo
      With oCodeProperty
        .Name = "CustomerClassCode"
        .ColumnName = "CUSTOMER_CLASS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CustomerClassCode)
        .Caption = "Prospect Class"
        .Description = "Customer Class Code"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_CLASS"))
        ' Only this code property adds an option_1 parameter. It names RECORD_TYPE, the column of
        ' RecordType below, and it is the only parameter given True as a third argument.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("option_1", "RECORD_TYPE", True))
      End With
      oSchema.Add(oCodeProperty)

      ' CustomerStatusCode is required and searchable. Like CustomerClassCode and RecordType, it
      ' is one of the CustomerInfo match pairs, so its Name must stay in step with that
      ' relationship.
      oCodeProperty = New CodePropertyInfo
      With oCodeProperty
        .Name = "CustomerStatusCode"
        .ColumnName = "CUSTOMER_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Prospect Status"
        .Description = "Customer Status Code"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_STATUS"))
      End With
      oSchema.Add(oCodeProperty)

      ' AddressTypeCode and AddressStatusCode are both required but not searchable. A new prospect
      ' must have both set to pass the required rules.
      oCodeProperty1 = New CodePropertyInfo
      With oCodeProperty1
        .Name = "AddressTypeCode"
        .ColumnName = "ADDRESS_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Address Type"
        .Description = "Address Type Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE"))
      End With
      oSchema.Add(oCodeProperty1)

      oCodeProperty4 = New CodePropertyInfo
      With oCodeProperty4
        .Name = "AddressStatusCode"
        .ColumnName = "ADDRESS_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Address Status"
        .Description = "Address Status Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_STATUS"))
      End With
      oSchema.Add(oCodeProperty4)


      ' This block and the next reuse oCodeProperty2. PostalOverrideCode and PostalErrorCode are
      ' optional and use Types POSTAL_OVERRIDE and POSTAL_ERROR under CUS.
      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "PostalOverrideCode"
        .ColumnName = "POSTAL_OVERRIDE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Postal Override Code"
        .Description = "Postal Override Code"
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSTAL_OVERRIDE"))
      End With
      oSchema.Add(oCodeProperty2)

      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "PostalErrorCode"
        .ColumnName = "POSTAL_ERROR_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Postal Error Code"
        .Description = "Postal Error Code"
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSTAL_ERROR"))
      End With
      oSchema.Add(oCodeProperty2)


      ' The variable oCodeProperty5 is given a new instance again later for the RDI property. The
      ' New on each block keeps JobFunctionCode's settings separate.
      oCodeProperty5 = New CodePropertyInfo
      With oCodeProperty5
        .Name = "JobFunctionCode"
        .ColumnName = "JOB_FUNCTION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Function"
        .Description = "Job Function Code"
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "JOB_FUNCTION"))
      End With
      oSchema.Add(oCodeProperty5)

      ' RevenueRangeCode and StaffRangeCode are searchable codes. No rule here derives them from
      ' the numeric Revenue and StaffSize values, so the two can be set independently.
      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "RevenueRangeCode"
        .ColumnName = "REVENUE_RANGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Revenue Range"
        .Description = "Revenue Range Code"
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REVENUE_RANGE"))
      End With
      oSchema.Add(oCodeProperty2)

      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "StaffRangeCode"
        .ColumnName = "STAFF_RANGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Staff Range"
        .Description = "Staff Range Code"
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "STAFF_RANGE"))
      End With
      oSchema.Add(oCodeProperty2)


      oCodeProperty6 = New CodePropertyInfo
      With oCodeProperty6
        .Name = "RecordType"
        .ColumnName = "RECORD_TYPE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        ' RecordType and CountryCode set no Subsystem or Type parameters. Their lookup is defined
        ' only by the types MKTProspectType and CountryCode.
        .Type = GetType(MKTProspectType)
        .Caption = "Record Type"
        .Description = "Record Type"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oCodeProperty6)

      ' NamePrefix and NameSuffix both use AppCode lookups under CUS, with Types NAME_PREFIX and
      ' NAME_SUFFIX.
      oCodeProperty3 = New CodePropertyInfo
      With oCodeProperty3
        .Name = "NamePrefix"
        .ColumnName = "NAME_PREFIX"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Prefix"
        .Description = "Prefix"
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "NAME_PREFIX"))
      End With
      oSchema.Add(oCodeProperty3)

      oCodeProperty3 = New CodePropertyInfo
      With oCodeProperty3
        .Name = "NameSuffix"
        .ColumnName = "NAME_SUFFIX"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Suffix"
        .Description = "Suffix"
        .AccessModifier = AccessModifiers.Public

        ' The parameter names here are written "subsystem" and "type" in lower case, while
        ' NamePrefix uses "Subsystem" and "Type". Any code that compares these names must allow
        ' for both spellings.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("type", "NAME_SUFFIX"))
      End With
      oSchema.Add(oCodeProperty3)

      oCodeProperty5 = New CodePropertyInfo
      With oCodeProperty5
        .Name = "ResidentialDeliveryIndicator"
        .ColumnName = "RDI"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "RDI"
        .Description = "Residential Delivery Indicator"
        ' RDI cannot be written through this object on insert or update.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.Public

        ' RDI lists TYPE before SUBSYSTEM and spells both names in upper case. The other code
        ' properties give Subsystem first.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "RDI"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SUBSYSTEM", "CUS"))
      End With
      oSchema.Add(oCodeProperty5)


      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "DeliveryPointValidationStatusCode"
        .ColumnName = "DPV_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "DPV Status"
        .Description = "Delivery Point Validation Status Code"
        .AccessModifier = AccessModifiers.Public

        ' The DPV status lookup uses lower-case parameter names, and the CMRA lookup below uses
        ' upper case.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("subsystem", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("type", "DPV"))
      End With
      oSchema.Add(oCodeProperty2)

      oCodeProperty2 = New CodePropertyInfo
      With oCodeProperty2
        .Name = "DPVCommercialMailReceivingAgencyCode"
        .ColumnName = "DPV_CMRA_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "DPV CMRA"
        .Description = "DPV Commercial Mail Receiving Agency Code"
        .AccessModifier = AccessModifiers.Public

        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SUBSYSTEM", "CUS"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "CMRA"))
      End With
      oSchema.Add(oCodeProperty2)

      ' CountryCode is a key in both StateInfo and AddressStructureInfo. Renaming it would require
      ' changing both relationships.
      oCodeProperty8 = New CodePropertyInfo
      With oCodeProperty8
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CountryCode)
        .Caption = "Country"
        .Description = "Country Code"
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oCodeProperty8)


      oCodeProperty10 = New CodePropertyInfo
      With oCodeProperty10
        .Name = "OriginalSourceCode"
        .ColumnName = "ORIGINAL_SOURCE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Source Code"
        .Description = "This code property displays the Original Source Code"
        .AccessModifier = AccessModifiers.Public

        ' The source code list comes from the MKT subsystem, while every other parameterised
        ' lookup here uses CUS.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT"))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SOURCE_CODE"))
      End With
      oSchema.Add(oCodeProperty10)

      ' CompanyInfo and ListCodeInfo, the two relationships with MaxOccurs 1, set Type to the
      ' single-item interface. Every other list property here sets Type to the collection
      ' interface that it also uses as the target.
      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "CompanyInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Company Information"
        .Description = "This list property displays information about the company."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' CompanyInfo joins on both halves of the company key. CompanyMasterCustomer maps to
        ' MasterCustomerId and CompanySubCustomer maps to SubCustomerId. Changing the name, type
        ' or range of either property affects this join. SetOnNew is flagged here, as on the other
        ' keyed relationships.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanyMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.SetOnNew))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CompanySubCustomer", "SubCustomerId", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)


      oListProperty1 = New ListPropertyInfo
      With oListProperty1
        .Name = "CityInfo"
        ' CityInfo and PostalCodeInfo target the same postal code collection. CityInfo is keyed on
        ' City and PostalCodeInfo on PostalCode.
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "City Information"
        .Description = "This list property displays information about the city."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        .Relationship.MinOccurs = 0
        ' CityInfo, StateInfo, PostalCodeInfo, AddressStructureInfo and the three ProspectId-keyed
        ' lists all use MinOccurs 0 and MaxOccurs 0.
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("City", "City", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty1)

      oListProperty2 = New ListPropertyInfo
      With oListProperty2
        .Name = "StateInfo"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationStates)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "State Information"
        .Description = "This list property displays information about the state."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationStates)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' StateInfo has two pairs. CountryCode maps to a same-named target, while State maps to
        ' StateCode, so the two sides of the second pair differ, as in CompanyInfo.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.SetOnNew))
        ' StateInfo is matched on CountryCode and State together, not on State alone.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("State", "StateCode", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty2)

      ' PostalCodeInfo reuses oListProperty, which already held CompanyInfo. The New on this line
      ' keeps CompanyInfo's definition intact.
      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "PostalCodeInfo"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Postal Code Information"
        .Description = "This list property displays information about the postal code."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PostalCode", "PostalCode", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)


      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "ListCodeInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "List Information"
        .Description = "This list property displays information about the list."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMasters)
        .Relationship.MinOccurs = 0
        ' ListCodeInfo and CompanyInfo are the only relationships with MaxOccurs set to 1.
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)

      ' AddressStructureInfo is keyed on CountryCode alone, so every address structure for the
      ' prospect's country matches, regardless of state or postal code.
      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "AddressStructureInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Address Structure Information"
        .Description = "This list property displays information about the address structure."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)


      ' The seven pairs cover SearchName, LabelName, FirstName, LastName, CustomerClassCode,
      ' CustomerStatusCode and RecordType. MiddleName and the address fields are not part of the
      ' match.
      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "CustomerInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Customer Info"
        .Description = "This list property displays information about the customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' These pairs match customers by name, class, status and record type rather than by an ID.
        ' They pass only two arguments, without the flag and propagation settings the other
        ' relationships use, so no SetOnNew is requested here.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SearchName", "SearchName"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("LabelName", "LabelName"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FirstName", "FirstName"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("LastName", "LastName"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerClassCode", "CustomerClassCode"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerStatusCode", "CustomerStatusCode"))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecordType", "RecordType"))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)


      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "MarketProspectActivitiesInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingProspectActivities)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Market Prospect Activities Info"
        .Description = "This llist property displays information about the market prospect activities."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingProspectActivities)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' ProspectId is the only link to the activities. It is flagged SetOnNew, the same as the
        ' list and mail details below.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProspectId", "ProspectId", True, ValuePropogationFlags.SetOnNew))
        ' This is the only relationship declared as CollectionChild. Every other list property
        ' here is an ObjectReference.
        .Relationship.RelationshipType = RelationshipTypeEnum.CollectionChild
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)

      ' MarketingListDetails uses the same ProspectId pair as the activities list above. It is
      ' declared ObjectReference, not CollectionChild.
      oListProperty3 = New ListPropertyInfo
      With oListProperty3
        .Name = "MarketingListDetails"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListDetails)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Marketing List Details"
        .Description = "This list property displays the marketing list details."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProspectId", "ProspectId", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty3)

      ' MarketingMailDetails has exactly the same key, occurrence and relationship type settings
      ' as MarketingListDetails.
      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "MarketingMailDetails"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetails)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Marketing Mail Details"
        .Description = "This list property displays the marketing mail details."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProspectId", "ProspectId", True, ValuePropogationFlags.SetOnNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)

      oListProperty = New ListPropertyInfo
      With oListProperty
        .Name = "MarketingMapMasters"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapMasters)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Marketing Map Masters"
        .Description = "This list property displays the marketing map masters."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' MarketingMapMasters adds no relationship pairs, unlike every other list property here.
        .Relationship.RelationshipType = RelationshipTypeEnum.ObjectReference
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oListProperty)

      oBooleanProperty = New BooleanValuePropertyInfo
      With oBooleanProperty
        ' IsAddressValidated, IsAddressValidationAutoRespond and DeliveryPointValidationFootnote
        ' set no ColumnName, unlike the properties mapped to MKT_PROSPECT.
        .Name = "IsAddressValidated"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oBooleanProperty)

      ' IsAddressValidationAutoRespond, like IsAddressValidated, has empty caption and description
      ' and no TypeRef, so UI built from captions shows no label for it.
      oBooleanProperty = New BooleanValuePropertyInfo
      With oBooleanProperty
        .Name = "IsAddressValidationAutoRespond"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oBooleanProperty)

      ' This property's Name differs from DeliveryPointValidationFootnoteCode, which is mapped to
      ' DPV_FOOTNOTE_CODE, though both share the caption "DPV Footnote". This one has no column
      ' and carries a description.
      oStringProperty = New StringValuePropertyInfo
      With oStringProperty
        .Name = "DeliveryPointValidationFootnote"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "DPV Footnote"
        .Description = "This property displays the description of the DPV Footnote code for the customer address"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oStringProperty)

      ' Registration happens last, so the schema is added only after every property and
      ' relationship has been attached.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' FlattenHierarchy lets the search find a public shared PropertyDescriptors declared on a base
    ''' of the item type, not only on the item type itself.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      'Returns the collection of Property Descriptors used to expose and bind this object's data to the UI
      Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingProspect))
      ' The lookup uses the item interface, so oType is the concrete prospect type, not this
      ' collection. This shared method on the collection is therefore not what the search below
      ' finds.
      Dim oMethod As System.Reflection.MethodInfo
      'Check to see if the inherited classes implements PropertyDescriptors as shared.
      'If so, return that, if not, return the default PropertyDescriptos for the calling object.

      oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' The fallback returns the descriptors for the concrete item type found above.
      If oMethod Is Nothing Then
        ' If no public shared PropertyDescriptors exists on the item type or its bases,
        ' TypeDescriptor gives the standard descriptors for that type.
        Return ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' Invoke passes Nothing as the target, which suits a shared method, and no arguments. A
        ' found method that takes parameters would throw TargetParameterCountException. GetMethod
        ' by name alone throws AmbiguousMatchException if more than one public shared overload
        ' matches.
        Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
