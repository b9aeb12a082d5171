' Holds a typed, bindable list of web customer employment info view records and describes how each
' record maps onto the WEB_CUS_EMPLOYMENT_INFO_VW database view. InitializeClass records the list
' and item interfaces and asks App for the concrete types behind them. InitializeSchema then
' builds one schema, named from that list interface, whose property entries give each column's
' name, type, limits, key position and code lookup. Fill turns four customer keys into filter
' entries matching key positions 1 to 4 of that schema, then runs the parameterless Fill. Item,
' Add, AddNew, CreateNew and Remove wrap the untyped base members and cast to the item interface.
Imports CALNENIX.API.Core

Namespace WebInfo

    ''' <summary>
    ''' A collection of <see Cref="CALNENIX.API.WebInfo.IWebCustomerEmploymentInfoViewList">Web Customer Employment Info View</see> objects
    ''' </summary>

    <Serializable()> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Web Customer Employment Info View objects")> _
    <System.ComponentModel.ListBindable(True)> _
    Public Class WebCustomerEmploymentInfoViewList

        Inherits BusinessObjectCollection
        Implements API.WebInfo.IWebCustomerEmploymentInfoViewList

#Region " B u s i n e s s   M e t h o d s "
        ''' <summary>
        ''' Creates a new instance of a Web Customer Employment Info View collection object
        ''' </summary>
        Public Sub New()
            ' All setup is left to the base constructor; this class adds no state of its own
            ' beyond what InitializeClass and InitializeSchema assign.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns a reference to a web customer employment info view collection
        ''' </summary>
        ''' <param name="OrgId">Organization Id</param>
        ''' <param name="OrgUnitId">Organization Unit Id</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The organization and unit ids go straight to the base constructor, which decides how
            ' they are stored; nothing here checks them for empty values.
            MyBase.New(OrgId, OrgUnitId)

        End Sub
        ''' <summary>
        ''' Returns a reference to a web customer employment info view collection
        ''' </summary>
        ''' <param name="Name">Web Customer Employment Info View name</param>
        ''' <param name="ParentObject">Web Customer Employment Info View parent object</param>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As IBusinessObject)
            ' Name and ParentObject are passed through unchanged, and InitializeClass only puts in
            ' the default list name when Name is empty.
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Creates a new instance of the Web Customer Employment Info View list object by de-serializing
        ''' the passed serialization data
        ''' </summary>
        ''' <param name="info">Serialization information</param>
        ''' <param name="context">Serialization context</param>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' Rebuilds the list from serialized data through the base constructor, which fits the
            ' Serializable attribute on the class.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        '''	Initializes a new instance of the object
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Name.Length is read directly, so Name must not be Nothing when this runs; if Name
            ' already holds text, it is kept rather than overwritten.
            If Name.Length = 0 Then
                Name = "WebCustomerEmploymentInfoViewList"
            End If

            ' Tags the list with the WebInfo namespace value, which sets it apart from lists in
            ' other namespaces that share the same base class.
            CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
            ' InitializeSchema reads _ListInterface.FullName for the schema name, so it depends on
            ' this assignment having run first.
            _ListInterface = GetType(API.WebInfo.IWebCustomerEmploymentInfoViewList)
            ' The concrete list type comes from App rather than from GetType(Me), so the type
            ' registered for the interface can differ from this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(API.WebInfo.IWebCustomerEmploymentInfoView)
            ' The item type is resolved the same way, from the item interface registered with App,
            ' and PropertyDescriptors repeats this lookup on its own because it is Shared.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#Region " T y p e d   I t e m   P r o p e r t y "
        ''' <summary>
        ''' Returns the item at the specified index (Typed as <see cref="API.WebInfo.IWebCustomerEmploymentInfoView">WebCustomerEmploymentInfoView</see>)
        ''' </summary>
        ''' <param name="nIndex">List index</param>
        Public Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebCustomerEmploymentInfoView Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.Item
            Get
                ' Both bounds are checked, so a negative index or one equal to or past the count
                ' gives Nothing instead of an exception. With three items, index 2 returns the
                ' last item, and indexes 3 and -1 both return Nothing.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' DirectCast raises InvalidCastException if a stored item does not implement
                    ' the item interface; it does not return Nothing in that case.
                    Return DirectCast(MyBase.Item(nIndex), API.WebInfo.IWebCustomerEmploymentInfoView)
                End If
                ' Callers must test for Nothing, because an out-of-range index does not raise an
                ' error here.
                Return Nothing
            End Get
        End Property

#End Region

#Region " F i l l "
        ''' <summary>
        ''' Loads the list with the data matching the given customer keys
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String,
                                              ByVal SubCustomerId As Int32,
                                              ByVal RelatedMasterCustomerId As String,
                                              ByVal RelatedSubCustomerId As Int32) Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.Fill
            ' Reset comes first so that the criteria for this call are built only from the four
            ' keys below.
            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Filter values are strings, so the integer keys are converted with CStr. For example,
            ' 0 becomes "0" and -5 becomes "-5".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("RelatedMasterCustomerId", RelatedMasterCustomerId)
            ' The four filter names match the property names at key positions 1 to 4 in
            ' InitializeSchema, in the same order.
            Filter.Add("RelatedSubCustomerId", CStr(RelatedSubCustomerId))

            ' The parameterless Fill does the actual loading using the filter just built; this
            ' overload only prepares the criteria.
            Fill()
        End Sub


#End Region

#Region " A d d   N e w "
        ''' <summary>
        ''' Adds the item and returns a reference to the item
        ''' </summary>
        ''' <param name="Item">Web Customer Employment Info View item</param>
        ''' <returns>Web Customer Employment Info View list index of item added</returns>
        Public Function Add(ByVal Item As API.WebInfo.IWebCustomerEmploymentInfoView) As Integer Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.Add
            ' The index of the new item is not taken from the base Add; it is worked out from
            ' Count afterwards.
            MyBase.Add(Item)
            ' Count - 1 is the index of the added item only if the base Add appends to the end.
            ' For example, with two items already present, Count becomes 3 and 2 is returned.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new blank Web Customer Employment Info View item to the collection, and returns a 
        ''' reference to the new Web Customer Employment Info View item  
        ''' </summary>
        Public Overloads Function AddNew() As API.WebInfo.IWebCustomerEmploymentInfoView Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.AddNew
            ' The blank item is created and placed in the list by the base AddNew; this wrapper
            ' only casts the result to the item interface.
            Return DirectCast(MyBase.AddNew(), API.WebInfo.IWebCustomerEmploymentInfoView)
        End Function

        ''' <summary>
        ''' Creates a new Web Customer Employment Info View item and returns a reference to it
        ''' </summary>
        ''' <remarks>This method does <b>not</b> add the new item to the list.
        ''' To add a new item to the list, call <see Cref="Add">Add()</see>.</remarks>
        Public Overloads Function CreateNew() As API.WebInfo.IWebCustomerEmploymentInfoView Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.CreateNew
            ' BaseCreateNew builds an item of the registered item type without putting it into the
            ' list, which is how CreateNew differs from AddNew.
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            ' The item is marked as new here, so an item that is later passed to Add still carries
            ' the new-object flag.
            Item.IsNewObjectFlag = True
            ' DirectCast raises InvalidCastException if the created object does not implement the
            ' item interface.
            Return DirectCast(Item, API.WebInfo.IWebCustomerEmploymentInfoView)
        End Function
#End Region

#Region " R e m o v e   E x i s t i n g "
        ''' <summary>
        ''' Removes a Web Customer Employment Info View record the collection
        ''' </summary>
        ''' <param name="Item">Web Customer Employment Info View item</param>
        Public Overloads Sub Remove(ByVal Item As API.WebInfo.IWebCustomerEmploymentInfoView) Implements API.WebInfo.IWebCustomerEmploymentInfoViewList.Remove
            ' Removal is handled entirely by the base Remove; this overload only narrows the
            ' parameter to the item interface.
            MyBase.Remove(Item)
        End Sub

#End Region

        ''' <summary>
        ''' Initializes the collection schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' A single schema describes every column of the view, and it is registered only at the
            ' end of this method, after all property entries are added.
            Dim oSCH As ISchema = New Schema
            ' The schema name is the full name of the list interface, which InitializeClass must
            ' already have set.
            oSCH.Name = _ListInterface.FullName
            oSCH.ItemCaption = "Web Customer Employment Info View"
            oSCH.TableName = "WEB_CUS_EMPLOYMENT_INFO_VW"
            ' The schema is marked as a view rather than a table.
            oSCH.DatabaseObjectType = DatabaseObjectTypeEnum.View

            With oSCH.PropertyInfoList
                ' Key position 1. The value is upper-cased and left-padded with "0" up to the
                ' runtime customer id length. With a length of 8, for example, "123" would be
                ' stored as "00000123". PaddingPrefix is empty, so nothing is placed before the
                ' padding.
                .Add(New StringValuePropertyInfo With {
                    .Name = "MasterCustomerId",
                    .ColumnName = "MASTER_CUSTOMER_ID",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Master Customer Id",
                    .Description = "Master Customer Id",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 1,
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                    .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left,
                    .PaddingCharacter = "0"c,
                    .PaddingPrefix = String.Empty,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"})

                ' Key position 2. Values are limited to the range -999 through 999, and the same
                ' limits are used for RelatedSubCustomerId.
                .Add(New IntegerValuePropertyInfo With {
                    .Name = "SubCustomerId",
                    .ColumnName = "SUB_CUSTOMER_ID",
                    .Type = GetType(Integer),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Sub Customer Id",
                    .Description = "Sub Customer Id",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 2,
                    .MinValue = -999,
                    .MaxValue = 999,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE"})

                ' The organization and unit ids are capped at 8 characters and upper-cased, but
                ' unlike the customer id they are not required and not part of the key.
                .Add(New StringValuePropertyInfo With {
                    .Name = "OrganizationId",
                    .ColumnName = "ORG_ID",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Organization Id",
                    .Description = "Organization Id",
                    .IsValueType = True,
                    .MaxLength = 8,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ORG"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "OrganizationUnitId",
                    .ColumnName = "ORG_UNIT_ID",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Organization Unit Id",
                    .Description = "Organization Unit Id",
                    .IsValueType = True,
                    .MaxLength = 8,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ORG"})

                ' The label and search names are required, with a limit of 8000 characters, and
                ' get no capitalization rule.
                .Add(New StringValuePropertyInfo With {
                    .Name = "LabelName",
                    .ColumnName = "LABEL_NAME",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Label Name",
                    .Description = "Label Name",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 8000,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "SearchName",
                    .ColumnName = "SEARCH_NAME",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Search Name",
                    .Description = "Search Name",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 8000,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"})

                ' Phone and fax set ValidationExpression to an empty string, while the email
                ' address below carries an actual pattern.
                .Add(New StringValuePropertyInfo With {
                    .Name = "PrimaryPhone",
                    .ColumnName = "PRIMARY_PHONE",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Primary Phone",
                    .Description = "Primary Phone",
                    .IsValueType = True,
                    .MaxLength = 100,
                    .ValidationExpression = String.Empty,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "PrimaryFax",
                    .ColumnName = "PRIMARY_FAX",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Primary Fax",
                    .Description = "Primary Fax",
                    .IsValueType = True,
                    .MaxLength = 100,
                    .ValidationExpression = String.Empty,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"})

                ' The pattern needs at least one character, then "@", then word characters or
                ' hyphens, a dot, and more word characters. There is no end anchor, so trailing text
                ' is allowed.
                .Add(New StringValuePropertyInfo With {
                    .Name = "PrimaryEmailAddress",
                    .ColumnName = "PRIMARY_EMAIL_ADDRESS",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Primary Email Address",
                    .Description = "Primary Email Address",
                    .IsValueType = True,
                    .MaxLength = 100,
                    .ValidationExpression = "^.+@[\w-]+\.\w+",
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "EMAIL_ADDRESS"})

                ' New items default to allowing email. PublishPrimaryEmailFlag below has no
                ' default value.
                .Add(New BooleanValuePropertyInfo With {
                    .Name = "AllowEmailFlag",
                    .ColumnName = "ALLOW_EMAIL_FLAG",
                    .Type = GetType(Boolean),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Allow Email Flag",
                    .Description = "Allow Email Flag",
                    .IsValueType = True,
                    .DefaultValue = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO"})

                .Add(New BooleanValuePropertyInfo With {
                    .Name = "PublishPrimaryEmailFlag",
                    .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG",
                    .Type = GetType(Boolean),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Publish Primary Email Flag",
                    .Description = "Publish Primary Email Flag",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO"})

                ' The relationship and reciprocal ids are Long values limited to twelve digits
                ' either side of zero, from -999999999999 through 999999999999.
                .Add(New LongValuePropertyInfo With {
                    .Name = "CustomerRelationshipId",
                    .ColumnName = "CUS_RELATIONSHIP_ID",
                    .Type = GetType(Long),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Customer Relationship Id",
                    .Description = "Customer Relationship Id",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MinValue = -999999999999L,
                    .MaxValue = 999999999999L,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "NUMERIC_ID"})

                ' The relationship type is required, up to 24 characters, and upper-cased.
                .Add(New StringValuePropertyInfo With {
                    .Name = "RelationshipType",
                    .ColumnName = "RELATIONSHIP_TYPE",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Relationship Type",
                    .Description = "Relationship Type",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 24,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "CODE_TYPE"})

                .Add(New LongValuePropertyInfo With {
                    .Name = "ReciprocalId",
                    .ColumnName = "RECIPROCAL_ID",
                    .Type = GetType(Long),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Reciprocal Id",
                    .Description = "Reciprocal Id",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MinValue = -999999999999L,
                    .MaxValue = 999999999999L,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "NUMERIC_ID"})

                ' Key position 3. It follows the same padding and case rules as MasterCustomerId,
                ' but unlike key positions 1 and 2 it is not marked required.
                .Add(New StringValuePropertyInfo With {
                    .Name = "RelatedMasterCustomerId",
                    .ColumnName = "RELATED_MASTER_CUSTOMER_ID",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Related Master Customer Id",
                    .Description = "Related Master Customer Id",
                    .IsValueType = True,
                    .KeyPosition = 3,
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase,
                    .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left,
                    .PaddingCharacter = "0"c,
                    .PaddingPrefix = String.Empty,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"})

                ' Key position 4, and likewise not marked required, though it keeps the -999 to
                ' 999 range.
                .Add(New IntegerValuePropertyInfo With {
                    .Name = "RelatedSubCustomerId",
                    .ColumnName = "RELATED_SUB_CUSTOMER_ID",
                    .Type = GetType(Integer),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Related Sub Customer Id",
                    .Description = "Related Sub Customer Id",
                    .IsValueType = True,
                    .KeyPosition = 4,
                    .MinValue = -999,
                    .MaxValue = 999,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE"})

                ' App.ServerDateTime.Date is read once, when this schema is built, so the default
                ' is that day at midnight and not the day each item is created.
                .Add(New DateValuePropertyInfo With {
                    .Name = "BeginDate",
                    .ColumnName = "BEGIN_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Begin Date",
                    .Description = "Begin Date",
                    .IsValueType = True,
                    .IsRequired = True,
                    .DefaultValue = App.ServerDateTime.Date,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "datetime"})

                ' EndDate has neither a default nor the required flag, so it can stay empty.
                .Add(New DateValuePropertyInfo With {
                    .Name = "EndDate",
                    .ColumnName = "END_DATE",
                    .Type = GetType(DateTime),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "End Date",
                    .Description = "End Date",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "datetime"})

                ' New items default to being the primary employer.
                .Add(New BooleanValuePropertyInfo With {
                    .Name = "PrimaryEmployerFlag",
                    .ColumnName = "PRIMARY_EMPLOYER_FLAG",
                    .Type = GetType(Boolean),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Primary Employer Flag",
                    .Description = "Primary Employer Flag",
                    .IsValueType = True,
                    .DefaultValue = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "SupervisorName",
                    .ColumnName = "SUPERVISOR_NAME",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Supervisor Name",
                    .Description = "Supervisor Name",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "FULL_NAME"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "Address1",
                    .ColumnName = "ADDRESS_1",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Address 1",
                    .Description = "Address 1",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_LINE"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "Address2",
                    .ColumnName = "ADDRESS_2",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Address 2",
                    .Description = "Address 2",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_LINE"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "Address3",
                    .ColumnName = "ADDRESS_3",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Address 3",
                    .Description = "Address 3",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_LINE"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "Address4",
                    .ColumnName = "ADDRESS_4",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Address 4",
                    .Description = "Address 4",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_LINE"})

                ' City and State are title-cased and capped at 40 characters, while the postal
                ' code below has no capitalization rule.
                .Add(New StringValuePropertyInfo With {
                    .Name = "City",
                    .ColumnName = "CITY",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "City",
                    .Description = "City",
                    .IsValueType = True,
                    .MaxLength = 40,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Titlecase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_CITY"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "State",
                    .ColumnName = "STATE",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "State",
                    .Description = "State",
                    .IsValueType = True,
                    .MaxLength = 40,
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Titlecase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_CITY"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "PostalCode",
                    .ColumnName = "POSTAL_CODE",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Postal Code",
                    .Description = "Postal Code",
                    .IsValueType = True,
                    .MaxLength = 15,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "POSTAL_CODE"})

                ' The formatted address has an 8000-character limit, like the label and search
                ' names.
                .Add(New StringValuePropertyInfo With {
                    .Name = "FormattedAddress",
                    .ColumnName = "FORMATTED_ADDRESS",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Formatted Address",
                    .Description = "Formatted Address",
                    .IsValueType = True,
                    .MaxLength = 8000,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "CompanyName",
                    .ColumnName = "COMPANY_NAME",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Company Name",
                    .Description = "Company Name",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "FULL_NAME"})

                .Add(New StringValuePropertyInfo With {
                    .Name = "JobTitle",
                    .ColumnName = "JOB_TITLE",
                    .Type = GetType(String),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Job Title",
                    .Description = "Job Title",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "ADDRESS_LINE"})

                .Add(New BooleanValuePropertyInfo With {
                    .Name = "FullTimeFlag",
                    .ColumnName = "FULL_TIME_FLAG",
                    .Type = GetType(Boolean),
                    .PropertyType = Enumerations.PropertyTypeEnum.Value,
                    .Caption = "Full Time Flag",
                    .Description = "Full Time Flag",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO"})

                ' Code properties are built into a variable first, because their lookup parameter
                ' has to be added after construction and before the entry goes into the list.
                Dim oRelationshipCode As New CodePropertyInfo With {
                    .Name = "RelationshipCode",
                    .ColumnName = "RELATIONSHIP_CODE",
                    .IsValueType = True,
                    .PropertyType = Enumerations.PropertyTypeEnum.Code,
                    .Type = GetType(Core.AppCode),
                    .Caption = "Relationship Code",
                    .Description = "Relationship Code",
                    .IsRequired = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public}
                ' The Type parameter selects the RELATIONSHIP code set for this column; the
                ' reciprocal and job function codes below use their own sets in the same way.
                oRelationshipCode.Parameters.Add(New CodeParameter("Type", "RELATIONSHIP", False))
                .Add(oRelationshipCode)

                ' Like RelationshipCode, this code is required.
                Dim oReciprocalCode As New CodePropertyInfo With {
                    .Name = "ReciprocalCode",
                    .ColumnName = "RECIPROCAL_CODE",
                    .IsValueType = True,
                    .PropertyType = Enumerations.PropertyTypeEnum.Code,
                    .Type = GetType(Core.AppCode),
                    .Caption = "Reciprocal Code",
                    .Description = "Reciprocal Code",
                    .IsRequired = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public}
                oReciprocalCode.Parameters.Add(New CodeParameter("Type", "RECIPROCAL", False))
                .Add(oReciprocalCode)

                ' JobFunctionCode leaves out IsRequired, so unlike the other two codes it may be
                ' left empty.
                Dim oJobFunctionCode As New CodePropertyInfo With {
                    .Name = "JobFunctionCode",
                    .ColumnName = "JOB_FUNCTION_CODE",
                    .IsValueType = True,
                    .PropertyType = Enumerations.PropertyTypeEnum.Code,
                    .Type = GetType(Core.AppCode),
                    .Caption = "Job Function Code",
                    .Description = "Job Function Code",
                    .AccessModifier = Enumerations.AccessModifiers.Public}
                oJobFunctionCode.Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
                .Add(oJobFunctionCode)


            End With

            ' The schema is registered only after every property entry has been added to it.
            Schemas.Add(oSCH)
        End Sub

        ''' <summary>
        ''' Returns a collection of property descriptors for the object
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' This member is Shared and so cannot use _ItemType; it repeats the App lookup for the
            ' item interface instead. If that lookup gives Nothing, the GetMethod call below
            ' raises NullReferenceException.
            Dim LT As Type = App.GetAPITypeForInterface(GetType(API.WebInfo.IWebCustomerEmploymentInfoView))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' of the item type be found as well.
            Dim oMethod As System.Reflection.MethodInfo = LT.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If (oMethod Is Nothing) Then
                ' If the item type has no such static method, the standard TypeDescriptor
                ' properties of the type are returned instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(LT)
            End If

            ' The target is Nothing because the method found is static, and no arguments are
            ' passed, so it must take no parameters.
            Dim oTarget As Object = Nothing
            ' DirectCast raises InvalidCastException if the invoked method returns something other
            ' than a PropertyDescriptorCollection.
            Return DirectCast(oMethod.Invoke(oTarget, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
