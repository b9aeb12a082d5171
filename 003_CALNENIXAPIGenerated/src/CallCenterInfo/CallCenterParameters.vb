' Holds a typed, bindable list of call-center parameter records, each keyed by organization and
' organization unit, on top of BusinessObjectCollection. InitializeClass gives the list a default
' name and looks up the concrete list and item classes from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema maps each item property to a column of the
' MRM_PARAMETER table, with its key position, length limit and code lookup. Fill(OrganizationId,
' OrganizationUnitId) rebuilds the filter from those two values and then runs the base Fill. The
' indexer and the Add, AddNew, CreateNew and Remove methods wrap base members and cast results to
' ICallCenterParameter.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CallCenterInfo
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CallCenterInfo
''' <summary>
''' Serializable goes with the serialization constructor below, and ListBindable and Bindable mark
''' the list and its members as usable for data binding through System.ComponentModel.
''' </summary>
<Serializable()> _
<Description("A collection of CallCenterParameter objects.")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class CallCenterParameters
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CallCenterInfo.ICallCenterParameters

#Region " Constructors "

    ''' <summary>
    '''   Initializes a new instance of the 'CallCenterParameters' class.
    ''' </summary>
    Public Sub New()
        ' Does no setup of its own; the name, namespace and types are set later in
        ' InitializeClass.
        MyBase.New
    End Sub

    ''' <summary>
    ''' Overloaded constructor to allow objects to be initialized with Organization and Organization Unit parameters.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes both ids to the base constructor unchanged; this class keeps no copy of them.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Overloaded constructor to allow objects to be initialized with a name and a parent object.
    ''' </summary>
    ''' <param name="Name">The name of the collection.</param>
    ''' <param name="ParentObject">A reference to a parent object.</param>
    ''' <remarks>Some collections may need to maintain a reference to a parent object.</remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' A non-empty Name given here is kept, because InitializeClass only fills in the default
        ' name when Name is empty.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Lets the base class rebuild the collection from serialized data, which the Serializable
        ' attribute on the class allows.
        MyBase.New(info, context)
    End Sub

#End Region
    ''' <summary>
    ''' Initialize Collection level properties.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Name is read with .Length, so it must not be Nothing at this point. For example,
        ' New("Params", parent) keeps "Params", while New() and an empty name get
        ' "CallCenterParameters".
        If Me.Name.Length = 0 Then Me.Name = "CallCenterParameters"
        ' Places the collection in the CallCenterInfo area of NamespaceEnum.
        MyBase.CALNENIXNamespace = NamespaceEnum.CallCenterInfo

        ' InitializeSchema builds the schema name from _ListInterface.FullName, so this field
        ' decides what the schema is called.
        MyBase._ListInterface = GetType(ICallCenterParameters)
        ' The concrete list class is looked up at run time from the interface rather than named
        ' here, so whatever implementation App maps to ICallCenterParameters is used.
        MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
        ' The item interface is stored next to its resolved type so the base class has both the
        ' contract and the class for each element.
        MyBase._ItemInterface = GetType(ICallCenterParameter)
        ' Resolved in the same way as the list type. PropertyDescriptors repeats this lookup on
        ' its own because it is Shared and cannot read these instance fields.
        MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
    End Sub

#Region " Object Properties: Orchestration, Type Inheritance, Composition, Associations, Aggregations "

    ''' <summary>
    ''' Retrieve Item at specified index.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICallCenterParameter
        Get
            ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0
            ' to 2 return an item, and -1 or 3 return Nothing. Because this uses And rather than
            ' AndAlso, both comparisons are always evaluated, which has no side effects here.
            If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                ' CType throws if a stored element does not implement ICallCenterParameter.
                Return CType(MyBase.Item(nIndex), ICallCenterParameter)
            End If
            ' Callers must check for Nothing, because a bad index does not raise an error.
            Return Nothing
        End Get
    End Property

#End Region
#Region " List Methods "

    ''' <summary>
    ''' Fill method for blank list.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
        ' Clearing the filter first stops conditions from earlier Fill calls from piling up, so
        ' each call filters only on the pair it is given.
        Me.Filter.Reset()
        ' The filter keys use the property names from the schema (OrganizationId,
        ' OrganizationUnitId) rather than the column names ORG_ID and ORG_UNIT_ID.
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' Hands off to the base parameterless Fill, which loads the items using the filter just
        ' built.
        Call Me.Fill()
    End Sub

    ''' <summary>
    ''' Add method for blank list
    ''' </summary>
    Public Function Add(ByVal Item As ICallCenterParameter) As Integer
        ' The typed parameter limits this overload to ICallCenterParameter items before the base
        ' Add runs.
        MyBase.Add(Item)
        ' The index comes from Count after the add, so it is the last position. With 2 items
        ' before the call, it returns 2.
        Return MyBase.Count - 1
    End Function

    ''' <summary>
    ''' Add a new object to the list and return it.
    ''' </summary>
    Public Function AddNew() As ICallCenterParameter
        ' DirectCast throws an InvalidCastException if the object from the base AddNew does not
        ' implement ICallCenterParameter.
        Return DirectCast(MyBase.AddNew, ICallCenterParameter)
    End Function

    ''' <summary>
    ''' Create a new object to the list and return it.
    ''' </summary>
    Public Function CreateNew() As ICallCenterParameter
        ' Uses the base BaseCreateNew rather than AddNew, and then sets the new-object flag on the
        ' result itself.
        Dim obj As IBusinessObject = MyBase.BaseCreateNew
        ' The flag is set before the cast and return, so any caller receives an object already
        ' marked as new.
        obj.IsNewObjectFlag = True
        Return DirectCast(obj, ICallCenterParameter)
    End Function

    ''' <summary>
    ''' Remove an object from the list
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICallCenterParameter)
        ' Overloads adds a strongly typed version next to the base Remove, which the call then
        ' uses.
        MyBase.Remove(Item)
    End Sub

#End Region
#Region " Property Descriptor "

    ''' <summary>
    ''' Shared, so it can be called without a collection instance. Shadows hides any base member
    ''' with the same name rather than overriding it. The result describes the properties of the
    ''' item type, not of the list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim type As Type
        Dim methodInfo As Reflection.MethodInfo

        ' Works out the item class from the interface again, because a Shared method cannot use
        ' the instance field _ItemType.
        type = App.GetAPITypeForInterface(GetType(ICallCenterParameter))
        ' Combining with + gives the same result as Or here, because Static, Public and
        ' FlattenHierarchy are separate bits. FlattenHierarchy lets a public static
        ' PropertyDescriptors method declared on a base class of the item type be found.
        methodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static + Reflection.BindingFlags.Public + Reflection.BindingFlags.FlattenHierarchy)

        ' If the item class has no PropertyDescriptors method, the standard TypeDescriptor
        ' reflection over its public properties is used instead.
        If methodInfo Is Nothing Then
            Return TypeDescriptor.GetProperties(type)
        Else
            ' Nothing is passed as the target because the method is static, and Nothing for the
            ' arguments because it takes none. The result is cast to PropertyDescriptorCollection.
            Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region
#Region " Schema "

    ''' <summary>
    ''' Builds one Schema with a property entry for each column and registers it at the end. The
    ''' order of Schema.Add calls is the order in which properties are defined.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema

        Schema = New Schema
        ' The schema name is the full name of the list interface, so it depends on _ListInterface
        ' already being set in InitializeClass.
        Schema.Name = MyBase._ListInterface.FullName
        Schema.ItemCaption = "CallCenter Parameter"
        ' The items map to the MRM_PARAMETER table, and DatabaseObjectType marks it as a table.
        Schema.TableName = "MRM_PARAMETER"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        'CallCenterParameter Property Definitions
        Dim OrganizationId As New StringValuePropertyInfo With _
                 {.Name = "OrganizationId",
                  .ColumnName = "ORG_ID",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Organization",
                  .Description = "This value property displays the organization ID.",
                  .IsValueType = True,
                  .IsRequired = True,
                  .KeyPosition = 1,
                  .MaxLength = 8,
                  .Capitalization = CapitalizationRuleEnum.None,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "ORG"}
        ' Required, with KeyPosition 1 and a limit of 8 characters, so it is the first part of the
        ' record key.
        Schema.Add(OrganizationId)

        Dim OrganizationUnitId As New StringValuePropertyInfo With _
                 {.Name = "OrganizationUnitId",
                  .ColumnName = "ORG_UNIT_ID",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Org Unit",
                  .Description = "This value property displays the Org Unit ID.",
                  .IsValueType = True,
                  .IsRequired = True,
                  .KeyPosition = 2,
                  .MaxLength = 8,
                  .Capitalization = CapitalizationRuleEnum.None,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "ORG"}
        ' KeyPosition 2 makes this the second part of the key. These are the only two properties
        ' given a KeyPosition, so the key is organization and then unit, the same pair that Fill
        ' filters on.
        Schema.Add(OrganizationUnitId)

        Dim ReportUrl As New StringValuePropertyInfo With _
                 {.Name = "ReportUrl",
                  .ColumnName = "REPORT_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Report URL",
                  .Description = "This value property displays the Report URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Unlike the two keys, this and the URL properties after it are optional, with a limit of
        ' 150 characters and TypeRef "URL".
        Schema.Add(ReportUrl)

        Dim ProductUrl As New StringValuePropertyInfo With _
                 {.Name = "ProductUrl",
                  .ColumnName = "PRODUCT_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Product URL",
                  .Description = "This value property displays the product URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Follows the same optional 150-character URL pattern. Here the column name is
        ' PRODUCT_URL, which is separate from PRODUCTS_URL defined further down.
        Schema.Add(ProductUrl)

        Dim SearchUrl As New StringValuePropertyInfo With _
                 {.Name = "SearchUrl",
                  .ColumnName = "SEARCH_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Search URL",
                  .Description = "This value property displays the search URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Optional 150-character URL stored in SEARCH_URL.
        Schema.Add(SearchUrl)

        ' DirectoryUrl uses DIRECTORY_URL, which is a different column from LDAP_DIRECTORY_URL
        ' used by LdapDirectoryUrl below.
        Dim DirectoryUrl As New StringValuePropertyInfo With _
                 {.Name = "DirectoryUrl",
                  .ColumnName = "DIRECTORY_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Directory URL",
                  .Description = "This value property displays the directory URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(DirectoryUrl)

        ' The three DefaultOptionUrl properties are numbered 1 to 3, like the DefaultOptionCode
        ' properties defined later, and each has its own column.
        Dim DefaultOptionUrl1 As New StringValuePropertyInfo With _
                 {.Name = "DefaultOptionUrl1",
                  .ColumnName = "DEFAULT_OPTION_URL_1",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Default Option URL 1",
                  .Description = "This value property displays the default option 1 URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(DefaultOptionUrl1)

        Dim DefaultOptionUrl2 As New StringValuePropertyInfo With _
                 {.Name = "DefaultOptionUrl2",
                  .ColumnName = "DEFAULT_OPTION_URL_2",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Default Option URL 2",
                  .Description = "This value property displays the default option 2 URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(DefaultOptionUrl2)

        Dim DefaultOptionUrl3 As New StringValuePropertyInfo With _
                 {.Name = "DefaultOptionUrl3",
                  .ColumnName = "DEFAULT_OPTION_URL_3",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Default Option URL 3",
                  .Description = "This value property displays the default option 3 URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Third of the numbered option URLs, stored in DEFAULT_OPTION_URL_3.
        Schema.Add(DefaultOptionUrl3)

        Dim CommitteesUrl As New StringValuePropertyInfo With _
                 {.Name = "CommitteesUrl",
                  .ColumnName = "COMMITTEES_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Committee URL",
                  .Description = "This value property displays the committees URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' The caption is "Committee URL", while the property and column use the plural name.
        Schema.Add(CommitteesUrl)

        Dim ActivitiesUrl As New StringValuePropertyInfo With _
                 {.Name = "ActivitiesUrl",
                  .ColumnName = "ACTIVITIES_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Activities URL",
                  .Description = "This value property displays the activities URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(ActivitiesUrl)

        Dim ContactsUrl As New StringValuePropertyInfo With _
                 {.Name = "ContactsUrl",
                  .ColumnName = "CONTACTS_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Contacts URL",
                  .Description = "This value property displays the contacts URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(ContactsUrl)

        Dim MembershipUrl As New StringValuePropertyInfo With _
                 {.Name = "MembershipUrl",
                  .ColumnName = "MEMBERSHIP_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Membership URL",
                  .Description = "This value property displays the membership URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(MembershipUrl)

        Dim ProductsUrl As New StringValuePropertyInfo With _
                 {.Name = "ProductsUrl",
                  .ColumnName = "PRODUCTS_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Products URL",
                  .Description = "This value property displays the products URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' ProductsUrl has its own PRODUCTS_URL column, distinct from ProductUrl defined earlier.
        Schema.Add(ProductsUrl)

        Dim MeetingsUrl As New StringValuePropertyInfo With _
                 {.Name = "MeetingsUrl",
                  .ColumnName = "MEETINGS_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Meetings URL",
                  .Description = "This value property displays the meetings URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(MeetingsUrl)

        Dim SubscriptionUrl As New StringValuePropertyInfo With _
                 {.Name = "SubscriptionUrl",
                  .ColumnName = "SUBSCRIPTION_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Subscription URL",
                  .Description = "This value property displays the subscription URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(SubscriptionUrl)

        Dim ShowUrl As New StringValuePropertyInfo With _
                 {.Name = "ShowUrl",
                  .ColumnName = "SHOW_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Show URL",
                  .Description = "This value property displays the show URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        Schema.Add(ShowUrl)

        Dim SurveyUrl As New StringValuePropertyInfo With _
                 {.Name = "SurveyUrl",
                  .ColumnName = "SURVEY_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Survey URL",
                  .Description = "This value property displays the survey URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Optional 150-character URL stored in SURVEY_URL, like the other URL properties.
        Schema.Add(SurveyUrl)

        Dim LdapDirectoryUrl As New StringValuePropertyInfo With _
                 {.Name = "LdapDirectoryUrl",
                  .ColumnName = "LDAP_DIRECTORY_URL",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "LDAP Directory URL",
                  .Description = "This value property displays the Ldap directory URL.",
                  .IsValueType = True,
                  .MaxLength = 150,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "URL"}
        ' Last of the URL properties, using the same 150-character limit and TypeRef as the
        ' others.
        Schema.Add(LdapDirectoryUrl)

        ' The audit properties start here. AddedBy is required, limited to 20 characters and typed
        ' as USER_ID, and its column name ADDOPER does not follow the property name.
        Dim AddedBy As New StringValuePropertyInfo With _
                 {.Name = "AddedBy",
                  .ColumnName = "ADDOPER",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Added by",
                  .Description = "This value property displays the name of the person who added the record.",
                  .IsValueType = True,
                  .IsRequired = True,
                  .MaxLength = 20,
                  .Capitalization = CapitalizationRuleEnum.None,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "USER_ID"}
        Schema.Add(AddedBy)

        ' The date properties use DateValuePropertyInfo with a DateTime type and no MaxLength,
        ' because the length limit only applies to the string properties.
        Dim AddedOn As New DateValuePropertyInfo With _
                 {.Name = "AddedOn",
                  .ColumnName = "ADDDATE",
                  .Type = GetType(System.DateTime),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Added on",
                  .Description = "This value property displays the date the record was added.",
                  .IsValueType = True,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "datetime"}
        Schema.Add(AddedOn)

        ' Same shape as AddedBy but without IsRequired, so it may be empty on a record that has
        ' never been modified.
        Dim ChangedBy As New StringValuePropertyInfo With _
                 {.Name = "ChangedBy",
                  .ColumnName = "MODOPER",
                  .Type = GetType(System.String),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Modified by",
                  .Description = "This value property displays the name of the person who last modified the record.",
                  .IsValueType = True,
                  .MaxLength = 20,
                  .Capitalization = CapitalizationRuleEnum.None,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "USER_ID"}
        ' Registered after its definition, like every other property, so the audit fields follow
        ' the URLs in the schema order.
        Schema.Add(ChangedBy)

        Dim ChangedOn As New DateValuePropertyInfo With _
                 {.Name = "ChangedOn",
                  .ColumnName = "MODDATE",
                  .Type = GetType(System.DateTime),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Modified on",
                  .Description = "This value property displays the date the record was last modified.",
                  .IsValueType = True,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "datetime"}
        Schema.Add(ChangedOn)

        ' Int64 property limited to the range 0 to 999999999999 (twelve nines), which fits easily
        ' within Int64.
        Dim ConcurrencyId As New LongValuePropertyInfo With _
                 {.Name = "ConcurrencyId",
                  .ColumnName = "CONCURRENCY_ID",
                  .Type = GetType(System.Int64),
                  .PropertyType = PropertyTypeEnum.DataProperty,
                  .Caption = "Concurrency ID",
                  .Description = "This value property displays the concurrency ID.",
                  .IsValueType = True,
                  .MinValue = 0,
                  .MaxValue = 999999999999,
                  .AccessModifier = AccessModifiers.Protected,
                  .TypeRef = "CONCURRENCY_ID"}
        ' The last data property. The code properties follow it.
        Schema.Add(ConcurrencyId)

        ' Code properties use CodePropertyInfo with the AppCode type and CodeProperty as their
        ' property type. MessageRuleCode is the only code property marked IsRequired.
        Dim MessageRuleCode As New CodePropertyInfo With {
            .Name = "MessageRuleCode",
            .ColumnName = "MESSAGE_RULE_CODE",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Message Rule",
            .Description = "Message Rule",
            .IsRequired = True,
            .AccessModifier = AccessModifiers.Protected
        }
        ' Each code property gets its lookup parameters after it is created and before it is
        ' added. Here Subsystem "MRM" and Type "MESSAGE_RULE" are set, each with False as the
        ' third argument.
        MessageRuleCode.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        MessageRuleCode.Parameters.Add(New CodeParameter("Type", "MESSAGE_RULE", False))
        Schema.Add(MessageRuleCode)

        ' Optional code with no IsRequired, stored in DEFAULT_OPTION_CODE_1.
        Dim DefaultOptionCode1 As New CodePropertyInfo With {
            .Name = "DefaultOptionCode1",
            .ColumnName = "DEFAULT_OPTION_CODE_1",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Default Option 1",
            .Description = "Default Option 1",
            .AccessModifier = AccessModifiers.Protected
        }
        ' Uses the same MRM subsystem and its own numbered type, DEFAULT_OPTION_1, so each option
        ' code can have a separate list of values.
        DefaultOptionCode1.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        DefaultOptionCode1.Parameters.Add(New CodeParameter("Type", "DEFAULT_OPTION_1", False))
        Schema.Add(DefaultOptionCode1)

        Dim DefaultOptionCode2 As New CodePropertyInfo With {
            .Name = "DefaultOptionCode2",
            .ColumnName = "DEFAULT_OPTION_CODE_2",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Default Option 2",
            .Description = "Default Option 2",
            .AccessModifier = AccessModifiers.Protected
        }
        ' The pattern repeats for option 2, with type DEFAULT_OPTION_2.
        DefaultOptionCode2.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        DefaultOptionCode2.Parameters.Add(New CodeParameter("Type", "DEFAULT_OPTION_2", False))
        Schema.Add(DefaultOptionCode2)

        Dim DefaultOptionCode3 As New CodePropertyInfo With {
            .Name = "DefaultOptionCode3",
            .ColumnName = "DEFAULT_OPTION_CODE_3",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Default Option 3",
            .Description = "Default Option 3",
            .AccessModifier = AccessModifiers.Protected
        }
        ' The pattern repeats for option 3, with type DEFAULT_OPTION_3.
        DefaultOptionCode3.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        DefaultOptionCode3.Parameters.Add(New CodeParameter("Type", "DEFAULT_OPTION_3", False))
        Schema.Add(DefaultOptionCode3)

        Dim LdapServerTypeCode As New CodePropertyInfo With {
            .Name = "LdapServerTypeCode",
            .ColumnName = "LDAP_SERVER_TYPE_CODE",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Ldap Server Type",
            .Description = "Ldap Server Type",
            .AccessModifier = AccessModifiers.Protected
        }
        ' Looks up the LDAP_SERVER_TYPE code type in the MRM subsystem.
        LdapServerTypeCode.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        LdapServerTypeCode.Parameters.Add(New CodeParameter("Type", "LDAP_SERVER_TYPE", False))
        Schema.Add(LdapServerTypeCode)

        ' The column name MBR_RULE_CODE is shorter than the property name, so the two cannot be
        ' derived from each other.
        Dim MembershipRuleCode As New CodePropertyInfo With {
            .Name = "MembershipRuleCode",
            .ColumnName = "MBR_RULE_CODE",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "Membership Rule",
            .Description = "Membership Rule",
            .AccessModifier = AccessModifiers.Protected
        }
        ' Uses the code type MBR_RULE, which matches the column name rather than the property
        ' name.
        MembershipRuleCode.Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
        MembershipRuleCode.Parameters.Add(New CodeParameter("Type", "MBR_RULE", False))
        Schema.Add(MembershipRuleCode)

        Dim VipRuleCode As New CodePropertyInfo With {
            .Name = "VipRuleCode",
            .ColumnName = "VIP_RULE_CODE",
            .IsValueType = True,
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .Caption = "VIP Rule",
            .Description = "VIP Rule",
            .AccessModifier = AccessModifiers.Protected
        }
        ' Unlike every other code property here, only a Type parameter is added and no Subsystem
        ' parameter.
        VipRuleCode.Parameters.Add(New CodeParameter("Type", "VIP_RULE", False))
        ' VipRuleCode is the only property in this schema given a DefaultValue, here "ORG_UNIT".
        VipRuleCode.DefaultValue = "ORG_UNIT"
        Schema.Add(VipRuleCode)

        ' The schema is registered only after all properties are added, so it is complete by the
        ' time it is added to Schemas.
        Me.Schemas.Add(Schema)
    End Sub

#End Region

End Class
End Namespace
