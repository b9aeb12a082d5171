' Holds a bindable, serializable list of customer product info view rows. The rows are read from a
' database view whose columns are described by a schema that the class builds itself.
' InitializeClass resolves the list and item interfaces to concrete types through App, and
' InitializeSchema then names its schema after the list interface, so it relies on that field
' already being set. The typed members (Item, Add, AddNew, CreateNew, Remove) cast between the
' view interface and IBusinessObject and leave the storage to the base collection. Fill takes the
' four key values, turns them into filter entries and then calls the parameterless Fill overload.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.WebInfo
Imports [Global]
Namespace WebInfo
''' <summary>
''' The ListBindable and Bindable attributes mark the list for data binding, and Serializable pairs
''' with the deserialization constructor below.
''' </summary>
<Serializable(),
 ComponentModel.ListBindable(True),
 ComponentModel.Bindable(True),
 ComponentModel.Description("A collection of Web Customer Product Info View objects")>
Public Class WebCustomerProductInfoViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebCustomerProductInfoViewList
#Region "   Constructors    "
    ''' <summary>
    ''' Passes straight to the base constructor, as every constructor here does; none of them adds
    ''' setup of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Gives the base collection the organization and organization unit identifiers.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates the list with a name and an owning business object, so it can sit as a child
    ''' collection of that object.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' The runtime calls this constructor to rebuild the list during deserialization, so keep it
    ''' for as long as the class is Serializable.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
    ''' <summary>
    ''' Sets the default Name only when Name is still empty, so a name already given, such as one
    ''' passed to the Name and ParentObject constructor, is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then
            Me.Name = "WebCustomerProductInfoViewList"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.WebInfo
        ' The interface field is set before App.GetAPITypeForInterface is called with it. The
        ' concrete list and item types therefore come from that lookup and not from a direct
        ' reference to an implementing class.
        _ListInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerProductInfoViewList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerProductInfoView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
    ''' <summary>
    ''' Shadows hides the base Item and returns the typed interface. An index out of range gives
    ''' Nothing instead of an exception: with three items, index 3 or -1 returns Nothing. Callers
    ''' have to test the result for Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As IWebCustomerProductInfoView Implements IWebCustomerProductInfoViewList.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IWebCustomerProductInfoView)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resets the filter and then adds one entry for each key column, in the same order as
    ''' KeyPositions 1 to 4 in the schema. CStr turns the number and the date into strings.
    ''' SubCustomerId 5 becomes "5", and the date is formatted with the current culture's short date
    ''' and time pattern.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As System.String, ByVal SubCustomerId As System.Int32, ByVal OrderDate As System.DateTime, ByVal ShortName As System.String)
        Filter.Reset()
        Filter.Add("MasterCustomerId", MasterCustomerId)
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Filter.Add("OrderDate", CStr(OrderDate))
        Filter.Add("ShortName", ShortName)
        Fill()
    End Sub
    ''' <summary>
    ''' Returns Count - 1 as the new item's index, which is correct when the base Add appends to the
    ''' end. Adding to a list of two items returns 2.
    ''' </summary>
    Public Function Add(Item As IWebCustomerProductInfoView) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Lets the base AddNew create the item and casts the result to the view interface. If the base
    ''' returns an object that does not implement the interface, CType throws InvalidCastException.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerProductInfoView
        Return CType(MyBase.AddNew, CALNENIX.API.WebInfo.IWebCustomerProductInfoView)
    End Function
    ''' <summary>
    ''' Creates an object through BaseCreateNew and sets IsNewObjectFlag on it. Unlike AddNew, this
    ''' method never adds the object to the list, so the caller has to pass it to Add if it should
    ''' be part of the collection.
    ''' </summary>
    Public Overloads Function CreateNew() As IWebCustomerProductInfoView
        Dim NewObject As IBusinessObject = BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, IWebCustomerProductInfoView)
    End Function
    ''' <summary>
    ''' Casts to IBusinessObject so that the base Remove can find the item.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerProductInfoView)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
    ''' <summary>
    ''' Describes each column of the view and its validation and formatting rules. MasterCustomerId,
    ''' SubCustomerId, OrderDate and ShortName carry KeyPositions 1 to 4 and form the composite key.
    ''' The schema name is read from _ListInterface, so InitializeClass must run first; otherwise
    ''' FullName is read from Nothing and throws.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim ListSchema As ISchema
        ListSchema = New Schema
        ListSchema.Name = _ListInterface.FullName
        ListSchema.ItemCaption = "Web Customer Product Info View"
        ListSchema.TableName = "WEB_CUS_PRODUCT_INFO_VW"
        ' Marks the source as a database view and not as a table.
        ListSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
        Dim MasterCustomerIdInfo As New StringValuePropertyInfo
        With MasterCustomerIdInfo
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The key position together with IsRequired makes this the first part of the key.
            ' Whatever Fill puts in the filter for it has to match the stored column.
            .KeyPosition = 1
            ' The maximum length comes from the runtime parameters and is not fixed. The value is
            ' upper-cased and padded at the front with "0", so a short numeric id gets leading
            ' zeros.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.AllUpper
            .PaddingDirection = StringPaddingDirectionEnum.Front
            .PaddingCharacter = "0"c
            .PaddingPrefix = String.Empty
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        ListSchema.Add(MasterCustomerIdInfo)
        Dim SubCustomerIdInfo As New IntegerValuePropertyInfo
        With SubCustomerIdInfo
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The second key part. Its valid range is -999 to 999, inclusive at both ends.
            .KeyPosition = 2
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        ListSchema.Add(SubCustomerIdInfo)
        ' The organization columns are not required and have no key position. They are limited to
        ' 8 upper-cased characters.
        Dim OrganizationIdInfo As New StringValuePropertyInfo
        With OrganizationIdInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.AllUpper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        ListSchema.Add(OrganizationIdInfo)
        Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
        With OrganizationUnitIdInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.AllUpper
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        ListSchema.Add(OrganizationUnitIdInfo)
        Dim LabelNameInfo As New StringValuePropertyInfo
        With LabelNameInfo
            .Name = "LabelName"
            .ColumnName = "LABEL_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Label Name"
            .Description = "Label Name"
            .IsValueType = True
            ' Required like SearchName, with the 8000 character limit that the schema gives its
            ' other varchar columns.
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        ListSchema.Add(LabelNameInfo)
        Dim SearchNameInfo As New StringValuePropertyInfo
        With SearchNameInfo
            .Name = "SearchName"
            .ColumnName = "SEARCH_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Search Name"
            .Description = "Search Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        ListSchema.Add(SearchNameInfo)
        Dim PrimaryPhoneInfo As New StringValuePropertyInfo
        With PrimaryPhoneInfo
            .Name = "PrimaryPhone"
            .ColumnName = "PRIMARY_PHONE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Primary Phone"
            .Description = "Primary Phone"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = String.Empty
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        ListSchema.Add(PrimaryPhoneInfo)
        Dim PrimaryFaxInfo As New StringValuePropertyInfo
        With PrimaryFaxInfo
            .Name = "PrimaryFax"
            .ColumnName = "PRIMARY_FAX"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Primary Fax"
            .Description = "Primary Fax"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = String.Empty
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        ListSchema.Add(PrimaryFaxInfo)
        Dim PrimaryEmailAddressInfo As New StringValuePropertyInfo
        With PrimaryEmailAddressInfo
            .Name = "PrimaryEmailAddress"
            .ColumnName = "PRIMARY_EMAIL_ADDRESS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Primary Email Address"
            .Description = "Primary Email Address"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = "^.+@[\w-]+\.\w+"
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "EMAIL_ADDRESS"
        End With
        ListSchema.Add(PrimaryEmailAddressInfo)
        Dim AllowEmailFlagInfo As New BooleanValuePropertyInfo
        With AllowEmailFlagInfo
            .Name = "AllowEmailFlag"
            .ColumnName = "ALLOW_EMAIL_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Allow Email Flag"
            .Description = "Allow Email Flag"
            .IsValueType = True
            ' New objects allow email by default. PublishPrimaryEmailFlag below sets no default.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        ListSchema.Add(AllowEmailFlagInfo)
        Dim PublishPrimaryEmailFlagInfo As New BooleanValuePropertyInfo
        With PublishPrimaryEmailFlagInfo
            .Name = "PublishPrimaryEmailFlag"
            .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Publish Primary Email Flag"
            .Description = "Publish Primary Email Flag"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        ListSchema.Add(PublishPrimaryEmailFlagInfo)
        Dim CompanyNameInfo As New StringValuePropertyInfo
        With CompanyNameInfo
            .Name = "CompanyName"
            .ColumnName = "COMPANY_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Company Name"
            .Description = "Company Name"
            .IsValueType = True
            ' Company name, job title and the four address lines each allow up to 80 characters.
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With
        ListSchema.Add(CompanyNameInfo)
        Dim JobTitleInfo As New StringValuePropertyInfo
        With JobTitleInfo
            .Name = "JobTitle"
            .ColumnName = "JOB_TITLE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Job Title"
            .Description = "Job Title"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_LINE"
        End With
        ListSchema.Add(JobTitleInfo)
        Dim Address1Info As New StringValuePropertyInfo
        With Address1Info
            .Name = "Address1"
            .ColumnName = "ADDRESS_1"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Address 1"
            .Description = "Address 1"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_LINE"
        End With
        ListSchema.Add(Address1Info)
        Dim Address2Info As New StringValuePropertyInfo
        With Address2Info
            .Name = "Address2"
            .ColumnName = "ADDRESS_2"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Address 2"
            .Description = "Address 2"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_LINE"
        End With
        ListSchema.Add(Address2Info)
        Dim Address3Info As New StringValuePropertyInfo
        With Address3Info
            .Name = "Address3"
            .ColumnName = "ADDRESS_3"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Address 3"
            .Description = "Address 3"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_LINE"
        End With
        ListSchema.Add(Address3Info)
        Dim Address4Info As New StringValuePropertyInfo
        With Address4Info
            .Name = "Address4"
            .ColumnName = "ADDRESS_4"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Address 4"
            .Description = "Address 4"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_LINE"
        End With
        ListSchema.Add(Address4Info)
        Dim CityInfo As New StringValuePropertyInfo
        With CityInfo
            .Name = "City"
            .ColumnName = "CITY"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "City"
            .Description = "City"
            .IsValueType = True
            .MaxLength = 40
            ' City and State both use FirstUpperAllElseLower capitalization with a 40 character
            ' limit, and they share the ADDRESS_CITY type reference.
            .Capitalization = CapitalizationRuleEnum.FirstUpperAllElseLower
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_CITY"
        End With
        ListSchema.Add(CityInfo)
        Dim StateInfo As New StringValuePropertyInfo
        With StateInfo
            .Name = "State"
            .ColumnName = "STATE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "State"
            .Description = "State"
            .IsValueType = True
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.FirstUpperAllElseLower
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ADDRESS_CITY"
        End With
        ListSchema.Add(StateInfo)
        Dim PostalCodeInfo As New StringValuePropertyInfo
        With PostalCodeInfo
            .Name = "PostalCode"
            .ColumnName = "POSTAL_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Postal Code"
            .Description = "Postal Code"
            .IsValueType = True
            ' Postal codes allow 15 characters and have no capitalization or padding rule.
            .MaxLength = 15
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "POSTAL_CODE"
        End With
        ListSchema.Add(PostalCodeInfo)
        Dim FormattedAddressInfo As New StringValuePropertyInfo
        With FormattedAddressInfo
            .Name = "FormattedAddress"
            .ColumnName = "FORMATTED_ADDRESS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Formatted Address"
            .Description = "Formatted Address"
            .IsValueType = True
            ' Holds the formatted address as its own column from the view, with up to 8000
            ' characters.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        ListSchema.Add(FormattedAddressInfo)
        Dim OrderDateInfo As New DateValuePropertyInfo
        With OrderDateInfo
            .Name = "OrderDate"
            .ColumnName = "ORDER_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Order Date"
            .Description = "Order Date"
            .IsValueType = True
            .IsRequired = True
            ' The third key part. Fill's OrderDate argument is written into the filter for this
            ' column as a culture-formatted string.
            .KeyPosition = 3
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        ListSchema.Add(OrderDateInfo)
        Dim ShortNameInfo As New StringValuePropertyInfo
        With ShortNameInfo
            .Name = "ShortName"
            .ColumnName = "SHORT_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Short Name"
            .Description = "Short Name"
            .IsValueType = True
            .IsRequired = True
            ' The fourth and last key part, limited to 50 characters.
            .KeyPosition = 4
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        ListSchema.Add(ShortNameInfo)
        ' A code property, not a plain string. Its Type is CountryCode and its PropertyType is
        ' CodeValue, and it is given no length or capitalization rule.
        Dim CountryCodeInfo As New CodePropertyInfo
        With CountryCodeInfo
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeValue
            .Type = GetType(CountryCode)
            .Caption = "Country"
            .Description = "Country"
            .AccessModifier = AccessModifiers.Public
        End With
        ListSchema.Add(CountryCodeInfo)
        ' Registers the schema once every property has been added to it.
        Me.Schemas.Add(ListSchema)
    End Sub
    ''' <summary>
    ''' A shared method, so it works without an instance. It resolves the concrete item type through
    ''' App when called, then looks for a public static PropertyDescriptors method on that type,
    ''' including inherited ones because of FlattenHierarchy. If there is one, it is invoked with no
    ''' target and no arguments; if not, TypeDescriptor.GetProperties is used. If the type declares
    ''' several overloads with that name, GetMethod throws AmbiguousMatchException.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As System.Type
        Dim ti As System.Reflection.MethodInfo
        t = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerProductInfoView))
        ti = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If ti Is Nothing Then
            Return (System.ComponentModel.TypeDescriptor.GetProperties(t))
        Else
            Return CType(ti.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
