' Holds a typed list of customer disclosure business objects on top of the generic
' BusinessObjectCollection, and describes how each item's properties map onto columns of the
' CUS_DISCLOSURE table. InitializeClass records the list and item interfaces and resolves their
' concrete types through App.GetAPITypeForInterface. InitializeSchema then builds a schema named
' after the list interface and registers it in Schemas, so it relies on the interface field set
' earlier. The typed members cast between ICustomerDisclosure and IBusinessObject and hand
' storage, loading and removal to the base class. The shared PropertyDescriptors gives binding
' code the descriptors of the resolved item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo

    ''' <summary>
    ''' The Serializable attribute goes with the deserialization constructor below, and the Bindable
    ''' and ListBindable attributes let the collection be offered to data binding as a list source.
    ''' </summary>
    <Serializable(), _
    ComponentModel.Bindable(True), _
    ComponentModel.ListBindable(True), _
    ComponentModel.Description("A collection of Customer Disclosure objects")> _
    Public Class CustomerDisclosures
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit, which are passed to the
        ''' base constructor unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named collection under a parent business object; InitializeClass keeps a name
        ''' given here and only applies its default name when the name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Rebuilds the collection from serialized data; the runtime looks for exactly this
        ''' signature when deserializing, so it must stay even though it only forwards to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class Overrides "

        ''' <summary>
        ''' Sets identity and type information for the collection; the interface fields set here are
        ''' read again by InitializeSchema, so they must be filled before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name already given, for example through the Name and ParentObject constructor, is
            ' kept; only an empty name gets the default value.
            If Me.Name.Length = 0 Then Me.Name = "CustomerDisclosures"
            Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDisclosures)
            ' The concrete list class is looked up from the interface rather than named directly,
            ' so _ListInterface has to be assigned first because it is the lookup key.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDisclosure)
            ' The item type is resolved the same way, so the class that backs ICustomerDisclosure
            ' is decided by the App mapping.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Collection Methods "

        ''' <summary>
        ''' Gives typed read access by position and returns Nothing for an index outside the list
        ''' instead of throwing; with three items, indexes 0 to 2 return items while -1 or 3 return
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDisclosure Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast throws InvalidCastException if a stored item does not implement
                    ' ICustomerDisclosure.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDisclosure)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection for one disclosure id by replacing the current filter with a single
        ''' CustomerDisclosureId condition and then running the parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerDisclosureId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.Fill
            ' Resetting first drops any conditions set earlier; without it the id condition would
            ' be combined with stale filters.
            Me.Filter.Reset()
            ' The filter takes the id as text, so an id of 42 is added as the string "42".
            Me.Filter.Add("CustomerDisclosureId", CStr(CustomerDisclosureId))
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing disclosure and returns Count - 1 after the base add, which is the last
        ''' position; with two items beforehand the call returns 2.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDisclosure) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.Add
            ' The item must also be an IBusinessObject, otherwise DirectCast throws
            ' InvalidCastException.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and casts the result to the disclosure interface;
        ''' the cast fails if the created object does not implement ICustomerDisclosure.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDisclosure Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerDisclosure)
        End Function

        ''' <summary>
        ''' Builds a disclosure through BaseCreateNew and, unlike AddNew, itself marks the result as
        ''' new through IsNewObjectFlag before returning it.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDisclosure Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.CreateNew
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return DirectCast(Obj, CALNENIX.API.CustomerInfo.ICustomerDisclosure)
        End Function

        ''' <summary>
        ''' Removes a disclosure through the base Remove after casting it to IBusinessObject, so an
        ''' item that is not an IBusinessObject throws InvalidCastException.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDisclosure) Implements CALNENIX.API.CustomerInfo.ICustomerDisclosures.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the single schema for this collection: one property info per mapped column, plus
        ''' a code property and two dependent customer lists, each added to the schema in the order
        ''' written here.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema()
            ' Uses _ListInterface, so InitializeClass must have run before this method or the name
            ' lookup fails on Nothing.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Disclosure"
            Schema.TableName = "CUS_DISCLOSURE"
            ' Marks the mapped database object as a table rather than another kind of database
            ' object.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim objProp As IPropertyInfo

            With Schema

                'Create new value property, mark it as a key property, tell it what column in the database table.
                objProp = New LongValuePropertyInfo
                ' Key column: auto-numbered with the number generated up front, required,
                ' read-only on update and first in key order, with a range of 0 to 999999999999
                ' (twelve nines).
                With DirectCast(objProp, LongValuePropertyInfo)
                    .Name = "CustomerDisclosureId"
                    .ColumnName = "CUS_DISCLOSURE_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Customer Disclosure Id"
                    .Description = "This value property displays the Customer Disclosure ID."
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                Schema.Add(objProp)

                ' Organization id: required, read-only on update, at most 8 characters and set to
                ' upper case.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Organization Id"
                    .Description = "This value property displays the Organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                Schema.Add(objProp)

                ' Organization unit id uses the same rules as the organization id: required,
                ' read-only on update, at most 8 characters, upper case.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the Organization Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                Schema.Add(objProp)

                ' Customer id length is not fixed here but read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Master Customer Id"
                    .Description = "This value property displays the Master Customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    ' The customer id is set up for prefix padding with the character "0" and an
                    ' empty padding prefix, and for upper case.
                    .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                Schema.Add(objProp)

                ' Sub customer id: required, read-only on update, defaults to 0 and is limited to
                ' 0 through 999.
                objProp = New IntegerValuePropertyInfo
                With DirectCast(objProp, IntegerValuePropertyInfo)
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Sub Customer Id"
                    .Description = "This value property displays the subcustomer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                Schema.Add(objProp)

                ' Related customer id uses the same length, case and padding settings as
                ' MasterCustomerId, but it is neither required nor read-only on update.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "RelatedMasterCustomerId"
                    .ColumnName = "RELATED_MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Related Master Customer Id"
                    .Description = "This value property displays the Related Master Customer ID."
                    .IsValueType = True
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                Schema.Add(objProp)

                ' Related sub customer id matches SubCustomerId's range of 0 to 999 and default of
                ' 0, but is optional and can be changed on update.
                objProp = New IntegerValuePropertyInfo
                With DirectCast(objProp, IntegerValuePropertyInfo)
                    .Name = "RelatedSubCustomerId"
                    .ColumnName = "RELATED_SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Related Sub Customer Id"
                    .Description = "This value property displays the Related Sub Customer ID."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                Schema.Add(objProp)

                ' Related customer name is required even though the related customer ids above are
                ' optional; at most 80 characters.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "RelatedCustomerName"
                    .ColumnName = "RELATED_CUSTOMER_NAME"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Related Customer Name"
                    .Description = "This value property displays the Related Customer Name."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 80
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "FULL_NAME"
                End With
                Schema.Add(objProp)

                ' Begin date is required, while the end date below is optional.
                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "BeginDate"
                    .ColumnName = "BEGIN_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Begin Date"
                    .Description = "This value property displays the Begin Date."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' End date has no required flag and no default.
                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "EndDate"
                    .ColumnName = "END_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "End Date"
                    .Description = "This value property displays the End Date."
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' Product description is an optional text of up to 2000 characters.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "DisclosureProductDescription"
                    .ColumnName = "DISCLOSURE_PRODUCT_DESCR"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Disclosure Product Description"
                    .Description = "This value property displays the Disclosure Product Description."
                    .IsValueType = True
                    .MaxLength = 2000
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "COMMENTS_LONG"
                End With
                Schema.Add(objProp)

                ' Boolean flag that defaults to False.
                objProp = New BooleanValuePropertyInfo
                With DirectCast(objProp, BooleanValuePropertyInfo)
                    .Name = "IncludeEndedDisclosureFlag"
                    .ColumnName = "INCLUDE_ENDED_DISCLOSURE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Include Ended Disclosure Flag"
                    .Description = "This value property allows for the setting of the Include Ended Disclosure flag."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(objProp)

                ' Original disclosure date is required and read-only on update.
                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "OriginalDisclosureDate"
                    .ColumnName = "ORIGINAL_DISCLOSURE_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Original Disclosure Date"
                    .Description = "This value property displays the Original Disclosure Date."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    ' The default is the server date with the time removed, taken once when this
                    ' schema is built, not each time an item is created.
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' Verification date is required and uses the same server-date default, but unlike
                ' the original date it stays editable on update.
                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "LastDisclosureVerificationDate"
                    .ColumnName = "LAST_DISCLOSURE_VERIFICATION_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Last Disclosure Verification Date"
                    .Description = "This value property displays the Last Disclosure Verification Date."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' Respondent user id is optional, at most 20 characters and upper case.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "RespondentUserId"
                    .ColumnName = "RESPONDENT_USER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Respondent User Id"
                    .Description = "This value property displays the Respondent User ID."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                Schema.Add(objProp)

                ' Comments are optional, up to 2000 characters.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Comments"
                    .Description = "This value property displays any comments."
                    .IsValueType = True
                    .MaxLength = 2000
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "COMMENTS_LONG"
                End With
                Schema.Add(objProp)

                ' Creation audit columns map to ADDDATE and ADDOPER and are both required; the
                ' change columns below map to MODDATE and MODOPER and are optional.
                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' Creator user name is at most 20 characters and upper case.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                Schema.Add(objProp)

                objProp = New DateValuePropertyInfo
                With DirectCast(objProp, DateValuePropertyInfo)
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(objProp)

                ' Last modifier user name is at most 20 characters and upper case.
                objProp = New StringValuePropertyInfo
                With DirectCast(objProp, StringValuePropertyInfo)
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                Schema.Add(objProp)

                ' Concurrency id is required, defaults to 0 and may range from -999999999999 to
                ' 999999999999.
                objProp = New LongValuePropertyInfo
                With DirectCast(objProp, LongValuePropertyInfo)
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                Schema.Add(objProp)


                ' Code property whose value type is AppCode rather than a plain value; it is
                ' required and carries two fixed CodeParameter entries, Subsystem "ABS" and Type
                ' "DISCLOSURE_RELATIONSHIP".
                objProp = New CodePropertyInfo
                With DirectCast(objProp, CodePropertyInfo)
                    .Name = "DisclosureRelationshipCode"
                    .ColumnName = "DISCLOSURE_RELATIONSHIP_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Disclosure Relationship Code"
                    .Description = "This code property displays the Disclosure Relationship code."
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                    .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_RELATIONSHIP", False))
                End With
                Schema.Add(objProp)

                ' Dependent customer list for the related party: its rows are matched by pairing
                ' this item's RelatedMasterCustomerId and RelatedSubCustomerId with a customer's
                ' MasterCustomerId and SubCustomerId, one to one, with zero or one occurrence.
                objProp = New ListPropertyInfo()
                With DirectCast(objProp, ListPropertyInfo)
                    .Name = "RelatedCustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = Enumerations.PropertyTypeEnum.DependentObjectCollectionProperty
                    .Caption = ""
                    .Description = "This list property displays disclosure information about a related customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' Both pairs use ValuePropogationFlags.None, so this relationship definition
                    ' sets no value propagation between the linked properties.
                    .Relationship.Add(New RelationshipPair("RelatedMasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("RelatedSubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                End With
                Schema.Add(objProp)

                ' Dependent customer list for the disclosure's own customer, using the same
                ' one-to-one, zero-or-one shape but matched on MasterCustomerId and SubCustomerId
                ' directly.
                objProp = New ListPropertyInfo
                With DirectCast(objProp, ListPropertyInfo)
                    .Name = "CustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = Enumerations.PropertyTypeEnum.DependentObjectCollectionProperty
                    .Caption = ""
                    .Description = "This list property displays information about the selected customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                End With
                Schema.Add(objProp)
            End With
            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Schema)
        End Sub

#End Region

#Region " Factories "

        ''' <summary>
        ''' Returns binding descriptors for the item type, taken from a public static
        ''' PropertyDescriptors method when the resolved type has one and otherwise from
        ''' TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
            Dim bindingType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDisclosure))
            ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors
            ' method declared on a base class of the item type.
            Dim mi As Reflection.MethodInfo = bindingType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' If no such method exists, the descriptors are read by reflection over the resolved
            ' item type.
            If mi Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(bindingType)
            ' The method is invoked with no target and no arguments, so it has to be static and
            ' take no parameters, and its result must be a PropertyDescriptorCollection for the
            ' CType to succeed.
            Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
