' Defines a bindable, serializable collection of customer communication records backed by the
' CUS_COMMUNICATION table and exposed through the ICustomerCommunications interface.
' InitializeClass stores the list and item interfaces and resolves their concrete types at run
' time through App. InitializeSchema then builds a single schema whose name comes from the list
' interface stored there, so the schema depends on that class setup having run first. The schema
' makes MasterCustomerId, SubCustomerId, CommTypeCode and CommLocationCode a four-part key, and
' the Fill overload filters on exactly those four fields before calling the inherited
' parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between the
' communication interface and IBusinessObject around the matching base calls.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace CustomerInfo
    ''' <summary>
    ''' A collection of <see cref="CustomerCommunication">CustomerCommunication</see> objects.
    ''' </summary>
    <Serializable(),
     ListBindable(True),
     Bindable(True),
    Description("A collection of CustomerCommunication objects.")>
    Public Class CustomerCommunications

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerCommunications

#Region " Constructors "
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor required for deserialization of the CustomerCommunications object:
        ''' <code>CustomerCommunications objCustomerCommunications = new CustomerCommunications();</code>
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New()
            ' Does nothing beyond the base constructor. The collection's default name, namespace,
            ' interfaces and types are assigned in InitializeClass, not here.
            MyBase.New()
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for a CustomerCommunications object:
        ''' <code>
        ''' CustomerCommunications objCustomerCommunications = new CustomerCommunications(orgID, orgUnitID);
        ''' </code>
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and organization-unit identifiers straight to the base. This
            ' class does no checking of either value, so empty or Nothing values reach the base
            ' unchanged.
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for an CustomerCommunications object in a business object hierarchy:
        ''' <code>
        '''  CustomerCommunications objCustomerCommunications = new CustomerCommunications("Name", thisParentobject);
        ''' </code>
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Used when the collection is a child list of another business object; the name and
            ' parent go to the base. InitializeClass replaces Name only when it is still empty, so
            ' a non-empty name that ends up in Name is kept.
            MyBase.new(name, ParentObject)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for a serialized CustomerCommunications object:
        ''' </summary>
        ''' <remarks>
        ''' This constructor is called automatically when a serialized instance of a CustomerCommunications set is being deserialized.
        ''' If you add members to the class, you should add them here.
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' The class declares no fields of its own, so restoring the inherited state through
            ' the base constructor is all that deserialization needs here.
            MyBase.New(info, context)

        End Sub
#End Region

#Region " Add/Remove Methods "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' InitializeClass is part of the new object creation. This method is called from
        ''' NewBusinessObject() and perform initialization routines on new objects.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeClass()

            ' Applies the default only to an empty name. For example, an empty Name becomes
            ' "CustomerCommunications", while a Name of "Comms" stays "Comms".
            If Name.Length = 0 Then Me.Name = "CustomerCommunications"

            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            ' InitializeSchema reads _ListInterface again to name the schema, so this assignment
            ' must happen before the schema is built.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunications)
            ' The concrete collection type is looked up from the interface through App rather than
            ' named directly. The shared PropertyDescriptors method below does the same lookup for
            ' the item interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunication)
            ' The item interface is fixed here and the item type is resolved at run time. That is
            ' the same lookup PropertyDescriptors performs, so both places see the same concrete
            ' item type.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Shadows the untyped base Item with a read-only, typed indexer that returns the
        ''' communication interface and accepts any index without throwing on range.
        ''' </summary>
        Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomerCommunications.Item
            Get
                ' Both bounds are checked before the base list is touched. With three items,
                ' indexes 0, 1 and 2 pass, while -1 and 3 fall through to the Nothing return.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast does not convert, so the stored object must already implement
                    ' ICustomerCommunication or an InvalidCastException is raised.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerCommunication)
                End If
                ' Out-of-range indexes yield Nothing rather than an exception, so callers must
                ' test the result for Nothing before using it.
                Return Nothing
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Fill the CustomerCommunication collection.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CommTypeCode As String, ByVal CommLocationCode As String)
            ' Resetting first means the four criteria added below are the only ones this overload
            ' contributes to the shared Filter, whatever an earlier call left there.
            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' The filter takes strings while SubCustomerId is an Integer, so CStr converts it; for
            ' example, 0 becomes "0" and 12 becomes "12".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("CommTypeCode", CommTypeCode)
            ' Together, the four criteria cover the whole four-part key declared by KeyPosition 1
            ' to 4 in InitializeSchema, using the same property names.
            Filter.Add("CommLocationCode", CommLocationCode)
            ' The inherited parameterless Fill does the actual load with the Filter state built
            ' just above, so the filter must be complete before this call.
            Fill()

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Add a CustomerCommunication to the collection.
        ''' </summary>
        ''' <param name="Item">The CustomerCommunication to be added to the collection.</param>
        ''' <returns>The index of the added CustomerCommunication.</returns>
        ''' -----------------------------------------------------------------------------
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommunication) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCommunications.Add
            ' The cast selects the base IBusinessObject overload of Add instead of this typed
            ' overload.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' Reports the last position after the add. For example, adding to a collection of two
            ' items makes Count 3, so the method returns 2.
            Return MyBase.Count - 1
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new CustomerCommunication in the collection.
        ''' </summary>
        ''' <returns>A new CustomerCommunication.</returns>
        ''' -----------------------------------------------------------------------------
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomerCommunications.AddNew
            ' The base creates and adds the new item. DirectCast then exposes it through the
            ' communication interface, which requires the base to produce an object that
            ' implements it.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerCommunication)
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new, but unparented CustomerCommunication not yet in the collection.
        ''' </summary>
        ''' <returns>A new, unparented CustomerCommunication.</returns>
        ''' -----------------------------------------------------------------------------
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCommunication Implements CALNENIX.API.CustomerInfo.ICustomerCommunications.CreateNew
            Dim objCustomerCommunication As IBusinessObject
            ' Unlike AddNew, nothing here puts the object into the list. The caller can pass it to
            ' Add later.
            objCustomerCommunication = MyBase.BaseCreateNew
            ' The new-object flag is set explicitly here; AddNew in this class does not set it
            ' itself.
            objCustomerCommunication.IsNewObjectFlag = True
            Return DirectCast(objCustomerCommunication, CALNENIX.API.CustomerInfo.ICustomerCommunication)
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Remove a CustomerCommunication from the collection.
        ''' </summary>
        ''' <param name="Item">CustomerCommunication to be removed from the collection.</param>
        ''' -----------------------------------------------------------------------------
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommunication) Implements CALNENIX.API.CustomerInfo.ICustomerCommunications.Remove
            ' Mirrors Add: the typed item is cast so the base IBusinessObject overload of Remove
            ' receives it.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region

#Region " Collection Loading "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Define the schema of this collection of CustomerCommunication business objects.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()
            ' objCodePropertyInfo and objListPropertyInfo are each reused for several successive
            ' definitions, and each definition is added to the schema before its variable is
            ' reassigned.
            Dim Schema As Core.ISchema
            Dim objCodePropertyInfo As CodePropertyInfo
            Dim objListPropertyInfo As ListPropertyInfo
            Dim objObjectValuePropertyInfo As ObjectValuePropertyInfo

            ' A fresh Schema is built on every call and is registered in Schemas only at the end,
            ' once all its properties are defined.
            Schema = New Schema()
            ' Named after the list interface's full name. That requires InitializeClass to have
            ' stored _ListInterface already, or FullName would be read from Nothing.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Communication"

            ' Binds the schema directly to the CUS_COMMUNICATION table. Every ColumnName below is
            ' a column of that table, while properties given no ColumnName have no column mapping.
            Schema.TableName = "CUS_COMMUNICATION"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            With Schema
                ' First key part. It is required, uppercased, and left-padded with '0'. Its
                ' maximum length comes from the runtime parameters instead of a constant, so the
                ' limit follows configuration.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "MasterCustomerId",
                    .ColumnName = "MASTER_CUSTOMER_ID",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Customer ID",
                    .Description = "This value property displays the customer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 1,
                    .PropertySequenceNumber = 1,
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .PaddingDirection = StringPaddingDirectionEnum.Left,
                    .PaddingCharacter = "0"c,
                    .PaddingPrefix = "",
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"
                })

                ' Second key part. It is required and limited to 0 through 999, so a single master
                ' customer ID can carry at most a thousand distinct sub IDs within this range.
                .Add(New IntegerValuePropertyInfo() With {
                    .Name = "SubCustomerId",
                    .ColumnName = "SUB_CUSTOMER_ID",
                    .Type = GetType(System.Int32),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Sub ID",
                    .Description = "This value property displays the sub customer ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 2,
                    .PropertySequenceNumber = 2,
                    .MinValue = 0,
                    .MaxValue = 999,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE"
                })

                ' PrimaryFlag, ActiveFlag and PublishFlag all default to True, so a new
                ' communication starts out primary, active and published. None of the three sets
                ' IsRequired.
                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "PrimaryFlag",
                    .ColumnName = "PRIMARY_FLAG",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Primary",
                    .Description = "This value property allows setting the PrimaryFlag.",
                    .IsValueType = True,
                    .DefaultValue = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO",
                    .IsAvailableforAdvancedSearch = True
                })

                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "ActiveFlag",
                    .ColumnName = "ACTIVE_FLAG",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Active",
                    .Description = "This value property allows setting the ActiveFlag.",
                    .IsValueType = True,
                    .DefaultValue = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO",
                    .IsAvailableforAdvancedSearch = True
                })

                ' PropertySequenceNumber runs 1 and 2 for the customer ID parts, 3 and 4 for the
                ' two codes, 5 for this field, 6 for CountryCode and 7 to 10 for the phone parts.
                ' Properties without a number fall outside that numbering.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "FormattedPhoneAddress",
                    .ColumnName = "FORMATTED_PHONE_ADDRESS",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Formatted Phone",
                    .Description = "This value property displays the formatted phone address.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 5,
                    .MaxLength = 100,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"
                })

                ' The pattern ^[0-9]*$ admits only digits, and it also admits the empty string
                ' because * allows zero characters. With MaxLength 5, "44" passes, "+44" fails on
                ' the plus sign, and "123456" is one character too long.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "PhoneCountryCode",
                    .ColumnName = "PHONE_COUNTRY_CODE",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Phone Country",
                    .Description = "This value property displays the country code for the phone number.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 7,
                    .MaxLength = 5,
                    .ValidationExpression = "^[0-9]*$",
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "AREA_CODE",
                    .IsAvailableforAdvancedSearch = True
                })

                ' Uses the same digit-only pattern, the same five-character limit and the same
                ' AREA_CODE type reference as the phone country code above.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "PhoneAreaCode",
                    .ColumnName = "PHONE_AREA_CODE",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Area Code",
                    .Description = "This value property displays the area code for the phone number.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 8,
                    .MaxLength = 5,
                    .ValidationExpression = "^[0-9]*$",
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "AREA_CODE",
                    .IsAvailableforAdvancedSearch = True
                })

                ' PhoneNumber and PhoneExtension carry no validation pattern, unlike the two phone
                ' code fields. The schema limits them only by their 20-character length.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "PhoneNumber",
                    .ColumnName = "PHONE_NUMBER",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Phone Number",
                    .Description = "This value property displays the phone number.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 9,
                    .MaxLength = 20,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar",
                    .IsAvailableforAdvancedSearch = True
                })

                .Add(New StringValuePropertyInfo() With {
                    .Name = "PhoneExtension",
                    .ColumnName = "PHONE_EXTENSION",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Phone Extension",
                    .Description = "This value property displays the extension for the phone number.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 10,
                    .MaxLength = 20,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar",
                    .IsAvailableforAdvancedSearch = True
                })

                ' Comments may hold up to 80 characters and is neither required nor offered for
                ' advanced search.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "Comments",
                    .ColumnName = "COMMENTS",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Comments",
                    .Description = "This value property displays the comments.",
                    .IsValueType = True,
                    .MaxLength = 80,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar"
                })

                ' SearchPhoneAddress is required while FormattedPhoneAddress is not. A record
                ' therefore needs a value here even when it has no formatted text.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "SearchPhoneAddress",
                    .ColumnName = "SEARCH_PHONE_ADDRESS",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "phone, email or URL",
                    .Description = "This value property displays the search phone or e-mail records.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 100,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "varchar",
                    .IsAvailableforAdvancedSearch = True
                })

                ' Uppercased, and the field the CountryInfo relationship below joins on.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "CountryCode",
                    .ColumnName = "COUNTRY_CODE",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Country",
                    .Description = "This value property displays the country code.",
                    .IsValueType = True,
                    .PropertySequenceNumber = 6,
                    .MaxLength = 5,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "COUNTRY_CODE",
                    .IsAvailableforAdvancedSearch = True
                })

                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "PublishFlag",
                    .ColumnName = "PUBLISH_FLAG",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Publish",
                    .Description = "This value property allows setting the PublishFlag.",
                    .IsValueType = True,
                    .DefaultValue = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO",
                    .IsAvailableforAdvancedSearch = True
                })

                ' AddedBy is required and uppercased, whereas ChangedBy further down is optional.
                ' Both hold user IDs of at most 20 characters.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "AddedBy",
                    .ColumnName = "ADDOPER",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Added by",
                    .Description = "This value property displays the name of the person who created the record.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .MaxLength = 20,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "USER_ID"
                })

                ' AddedOn and ChangedOn map to the ADDDATE and MODDATE columns and carry no
                ' required flag, unlike AddedBy.
                .Add(New DateValuePropertyInfo() With {
                    .Name = "AddedOn",
                    .ColumnName = "ADDDATE",
                    .Type = GetType(System.DateTime),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Added on",
                    .Description = "This value property displays the date the record was added.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "datetime"
                })

                .Add(New StringValuePropertyInfo() With {
                    .Name = "ChangedBy",
                    .ColumnName = "MODOPER",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Modified by",
                    .Description = "This value property displays the name of the last person to modify the record.",
                    .IsValueType = True,
                    .MaxLength = 20,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "USER_ID"
                })

                .Add(New DateValuePropertyInfo() With {
                    .Name = "ChangedOn",
                    .ColumnName = "MODDATE",
                    .Type = GetType(System.DateTime),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Modified on",
                    .Description = "This value property displays the date the record was last modified.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "datetime"
                })

                ' Int64 is needed because the upper bound 999999999999 is above the Int32 maximum
                ' of 2147483647. The value defaults to 0, which is also the minimum.
                .Add(New LongValuePropertyInfo() With {
                    .Name = "ConcurrencyId",
                    .ColumnName = "CONCURRENCY_ID",
                    .Type = GetType(System.Int64),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Concurrency ID",
                    .Description = "This value property displays the concurrency ID.",
                    .IsValueType = True,
                    .DefaultValue = 0,
                    .MinValue = 0,
                    .MaxValue = 999999999999,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "CONCURRENCY_ID"
                })

                ' Defaults to False, unlike the primary, active and publish flags, so a new
                ' communication is not marked do-not-call until it is set.
                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "DoNotCallFlag",
                    .ColumnName = "DO_NOT_CALL_FLAG",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Do Not Call Flag",
                    .Description = "This value property displays the Do Not Call Flag.",
                    .IsValueType = True,
                    .DefaultValue = False,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "YES_NO",
                    .IsAvailableforAdvancedSearch = True
                })

                ' Stored as a date column. The DoNotCallDateString property further down carries a
                ' string form and has no column of its own.
                .Add(New DateValuePropertyInfo() With {
                    .Name = "DoNotCallDate",
                    .ColumnName = "DO_NOT_CALL_DATE",
                    .Type = GetType(System.DateTime),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Do Not Call Date",
                    .Description = "This value property displays the Do Not Call Flag Date.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public,
                    .TypeRef = "datetime"
                })

                ' Defaults to False and, unlike most other flags in this schema, is not offered
                ' for advanced search.
                .Add(New BooleanValuePropertyInfo() With {
                          .Name = "UseForDigitalSubscriptionFlag",
                          .ColumnName = "USE_FOR_DIGITAL_SUBSCRIPTION_FLAG",
                          .Type = GetType(System.Boolean),
                          .PropertyType = PropertyTypeEnum.DataProperty,
                          .Caption = "Use For Digital Subscription",
                          .Description = "UseForDigitalSubscriptionFlag  when checked indicates that the selected email would be used for digital subscription fulfillment",
                          .IsValueType = True,
                          .DefaultValue = False,
                          .AccessModifier = Enumerations.AccessModifiers.Public,
                          .TypeRef = "YES_NO"
                      })

                ' The only property in this schema given a low DatabaseFillPriority. Its
                ' description is left empty.
                .Add(New BooleanValuePropertyInfo() With {
                          .Name = "WebMobileDirectory",
                          .ColumnName = "WEB_MOBILE_DIRECTORY_FLAG",
                          .Type = GetType(Boolean),
                          .PropertyType = PropertyTypeEnum.DataProperty,
                          .Caption = "Web Mobile Directory",
                          .Description = "",
                          .IsValueType = True,
                          .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low,
                          .DefaultValue = False,
                          .AccessModifier = Enumerations.AccessModifiers.Public,
                          .TypeRef = "YES_NO"
                      })

                ' Third key part. It is a code value drawn from an application code list rather
                ' than free text.
                objCodePropertyInfo = New CodePropertyInfo() With {
                    .Name = "CommTypeCode",
                    .ColumnName = "COMM_TYPE_CODE",
                    .IsValueType = True,
                    .PropertyType = PropertyTypeEnum.CodeProperty,
                    .Type = GetType(AppCode),
                    .Caption = "Communication Type",
                    .Description = "This code property displays the Communication Type code.",
                    .KeyPosition = 3,
                    .PropertySequenceNumber = 3,
                    .IsRequired = True,
                    .IsAvailableforAdvancedSearch = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                }
                ' Flagged read-only on update, and CommLocationCode gets the same flag below. The
                ' two customer ID key parts carry no such flag here.
                objCodePropertyInfo.IsReadOnly.OnUpdate = True

                ' The Subsystem and Type parameters pick the code list that supplies allowed
                ' values: CUS with COMM_TYPE here, and CUS with COMM_LOCATION for the location
                ' code.
                objCodePropertyInfo.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                objCodePropertyInfo.Parameters.Add(New CodeParameter("Type", "COMM_TYPE", False))

                ' Added before the variable is reassigned, because the same local holds the
                ' CommLocationCode definition next.
                .Add(objCodePropertyInfo)

                ' Fourth and last key part, built the same way as CommTypeCode but against a
                ' different code list.
                objCodePropertyInfo = New CodePropertyInfo() With {
                    .Name = "CommLocationCode",
                    .ColumnName = "COMM_LOCATION_CODE",
                    .IsValueType = True,
                    .PropertyType = PropertyTypeEnum.CodeProperty,
                    .Type = GetType(AppCode),
                    .Caption = "Location",
                    .Description = "This code property displays the Communication Location code.",
                    .KeyPosition = 4,
                    .PropertySequenceNumber = 4,
                    .IsRequired = True,
                    .IsAvailableforAdvancedSearch = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                }
                objCodePropertyInfo.IsReadOnly.OnUpdate = True

                objCodePropertyInfo.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                objCodePropertyInfo.Parameters.Add(New CodeParameter("Type", "COMM_LOCATION", False))

                .Add(objCodePropertyInfo)

                ' One-to-many list of communication histories, linked through the full four-part
                ' key.
                objListPropertyInfo = New ListPropertyInfo() With {
                    .Name = "CommHistories",
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories),
                    .PropertyType = PropertyTypeEnum.ListProperty,
                    .Caption = "",
                    .Description = "This list property displays the communication histories.",
                    .IsValueType = False
                }
                objListPropertyInfo.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories)
                objListPropertyInfo.Relationship.MinOccurs = 0
                objListPropertyInfo.Relationship.MaxOccurs = 0
                ' Each key field maps to the same-named field on the history records and is
                ' flagged SetsTargetProperties. All four pairs carry that flag, unlike the
                ' CountryInfo link.
                objListPropertyInfo.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.Add(New RelationshipPair("CommTypeCode", "CommTypeCode", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.Add(New RelationshipPair("CommLocationCode", "CommLocationCode", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                objListPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public

                .Add(objListPropertyInfo)

                ' Country lookup joined on CountryCode alone, with at most one related country.
                objListPropertyInfo = New ListPropertyInfo() With {
                    .Name = "CountryInfo",
                    .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationCountry),
                    .PropertyType = PropertyTypeEnum.ListProperty,
                    .Caption = "Country information",
                    .Description = "This list property displays the country info.",
                    .IsValueType = False
                }
                objListPropertyInfo.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationCountries)
                objListPropertyInfo.Relationship.MinOccurs = 0
                objListPropertyInfo.Relationship.MaxOccurs = 1
                ' The flag here is ValuePropogationFlags.None, unlike the customer and history
                ' links. This pair is therefore not flagged to set CountryCode on the related
                ' country records.
                objListPropertyInfo.Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.None))
                objListPropertyInfo.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                objListPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public

                .Add(objListPropertyInfo)

                ' Links to the owning customer on the first two key parts only. The communication
                ' type and location take no part in this relationship.
                objListPropertyInfo = New ListPropertyInfo() With {
                    .Name = "CustomerInfo",
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer),
                    .PropertyType = PropertyTypeEnum.ListProperty,
                    .Caption = "CustomerInfo",
                    .Description = "",
                    .IsValueType = False
                }
                objListPropertyInfo.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                objListPropertyInfo.Relationship.MinOccurs = 0
                objListPropertyInfo.Relationship.MaxOccurs = 1
                ' Both customer ID pairs are flagged SetsTargetProperties, matching the first two
                ' pairs of the history relationship.
                objListPropertyInfo.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SetsTargetProperties))
                objListPropertyInfo.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                objListPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public

                .Add(objListPropertyInfo)

                ' From here on, the properties have no ColumnName, so they are not mapped to
                ' CUS_COMMUNICATION columns. Their descriptions call several of them transient.
                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "IsPhoneRecord",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "IsPhoneRecord",
                    .Description = "This transient property displays the phone record.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })

                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "IsWebRecord",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "IsWebRecord",
                    .Description = "This transient property displays the Web record.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })

                ' Has no length limit or pattern, unlike the stored phone number fields above.
                .Add(New StringValuePropertyInfo() With {
                    .Name = "InputPhoneNumber",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Phone Number",
                    .Description = "This transient property displays the input phone number.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })

                ' String form of DoNotCallDate, with no column and no format rule in the schema.
                .Add(New StringValuePropertyInfo() With {
                     .Name = "DoNotCallDateString",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "DoNotCallDateString",
                     .Description = "This transient property displays the Do Not Call Date as string.",
                     .IsValueType = True,
                     .AccessModifier = Enumerations.AccessModifiers.Public
                 })

                ' The only property in this schema with an empty caption.
                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "IsCommunicationValidated",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "",
                    .Description = "This transient property governs whether communication needs to be validated.",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })

                .Add(New StringValuePropertyInfo() With {
                    .Name = "OutlookCode",
                    .Type = GetType(System.String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Outlook Code",
                    .Description = "Outlook Code",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })

                ' Holds a whole object typed by IApplicationCode rather than a scalar. Like the
                ' other properties after IsPhoneRecord, it has no column.
                objObjectValuePropertyInfo = New ObjectValuePropertyInfo() With {
                    .Name = "CommTypeCodeInfo",
                    .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationCode),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Comm Type Code Info",
                    .Description = "",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                }

                .Add(objObjectValuePropertyInfo)

                ' Last of the unmapped properties, a plain Boolean with no default set.
                .Add(New BooleanValuePropertyInfo() With {
                    .Name = "WebUserIdChanged",
                    .Type = GetType(System.Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .Caption = "Web user id changed",
                    .Description = "Web user id changed",
                    .IsValueType = True,
                    .AccessModifier = Enumerations.AccessModifiers.Public
                })
            End With

            ' Registering the schema only here means this method never places a partly built
            ' definition in Schemas.
            Schemas.Add(Schema)
        End Sub

        ''' -----------------------------------------------------------------
        ''' <summary>
        ''' Returns the static property descriptor for the business object
        ''' </summary>
        ''' <remarks>
        ''' This gets the corresponding object type on the API.generated side.
        ''' </remarks>
        ''' -----------------------------------------------------------------
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As System.Type
            Dim MI As System.Reflection.MethodInfo
            Dim objPDC As PropertyDescriptorCollection

            ' Resolves the concrete item type the same way InitializeClass does. Because this
            ' method is shared, it works without any collection instance.
            objType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCommunication))

            ' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors declared
            ' on a base type of the item, as well as one declared on the item type itself.
            MI = objType.GetMethod("PropertyDescriptors", _
                                   System.Reflection.BindingFlags.Static Or _
                                   System.Reflection.BindingFlags.Public Or _
                                   System.Reflection.BindingFlags.FlattenHierarchy)

            If MI Is Nothing Then
                ' When no such method exists, the descriptors come from standard TypeDescriptor
                ' reflection over the resolved item type.
                Return TypeDescriptor.GetProperties(objType)
            Else
                ' Invoked with no target and no arguments, as a shared parameterless method
                ' expects. DirectCast then requires the result to be a
                ' PropertyDescriptorCollection or Nothing; any other return type raises
                ' InvalidCastException.
                objPDC = DirectCast(MI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
                Return objPDC
            End If
        End Function

#End Region

    End Class
End Namespace
