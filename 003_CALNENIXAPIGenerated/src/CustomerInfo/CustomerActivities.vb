' Defines a typed collection of customer activity records stored in the CUS_ACTIVITY table,
' together with the schema that describes each item it holds. InitializeClass names the collection
' and resolves its list and item types from their interfaces through App. InitializeSchema then
' builds a single schema of column-backed value properties, code properties, link properties and
' properties with no column. A code property draws its choices from fixed literals or from other
' columns of the same row, and a link property ties an activity to related records through pairs
' of property names. Fill narrows the shared Filter to one activity ID and then loads, while Item,
' Add, AddNew, CreateNew and Remove wrap base collection members behind ICustomerActivity types.
' The Shared PropertyDescriptors returns the item type's property descriptions without needing an
' instance.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel

Namespace CustomerInfo
    ''' <summary>
    ''' A typed collection of ICustomerActivity items stored in CUS_ACTIVITY. InitializeSchema lists
    ''' every column, code lookup, related list and non-column property the items expose. Several
    ''' members here only throw and exist to be overridden.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindable(True), Description("A collection of CustomerActivity objects.")> Public Class CustomerActivities
        Inherits BusinessObjectCollection
        Implements ICustomerActivities

        ''' <summary>
        ''' All set-up specific to this collection lives in the InitializeClass and InitializeSchema
        ''' overrides below. None of the four constructors adds any code beyond its base call, so a
        ''' change in naming, types or schema belongs in those overrides, not here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Creates a collection scoped to an organization and org unit passed to the base.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' OrgId and OrgUnitId reach the base exactly as given. This constructor neither
            ' upper-cases them nor checks them against the 8-character cap that the OrganizationId
            ' and OrganizationUnitId properties carry in the schema.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a collection owned by a parent object under the given name. That name survives
        ''' InitializeClass.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Name and ParentObject go to the base unchanged. An empty Name here ends with the
            ' collection named CustomerActivities, because InitializeClass fills in the name only
            ' when its length is zero.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This signature is the one the runtime uses to deserialize an ISerializable type. It
        ''' passes straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Nothing is read from info in this class. It declares no fields of its own, so
            ' whatever the base restores from the serialized data is the whole state of the
            ' collection.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initializes the in-memory object.
        ''' </summary>
        ''' <remarks>This code is generated.</remarks>
        Protected Overrides Sub InitializeClass()
            ' The name is set only when it is empty, so a name passed to New(Name, ParentObject)
            ' is kept.
            If Me.Name.Length = 0 Then Me.Name = "CustomerActivities"
            ' The namespace enum value groups this collection under CustomerInfo, the same
            ' grouping as the Namespace block that contains the class.
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            ' Each interface is assigned before its concrete type is resolved from it through App.
            ' _ListInterface must be set here before InitializeSchema reads its FullName.
            _ListInterface = GetType(ICustomerActivities)
            ' The concrete types come from registration, not from this class, so a different
            ' registered implementation changes _ListType and _ItemType without an edit here.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item pair is set the same way as the list pair, interface first and then the
            ' registered concrete type. PropertyDescriptors below performs the same lookup for
            ' ICustomerActivity, so it and this collection resolve to the same item type as long
            ' as the registration does not change between the two calls.
            _ItemInterface = GetType(ICustomerActivity)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns the item at the specified index.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerActivity Implements ICustomerActivities.Item
            Get
                ' Any index outside 0 to Count - 1, negative ones included, returns Nothing
                ' instead of throwing. For example, with 3 items, Item(3) and Item(-1) both return
                ' Nothing, so callers must test the result.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The bound test counts Items, while the value is read through MyBase.Item, so
                    ' both refer to the base storage. VB's And does not short-circuit, so both
                    ' comparisons always run; neither has side effects, so the result is the same
                    ' as with AndAlso. The CType cast throws InvalidCastException if a stored item
                    ' does not implement ICustomerActivity.
                    Return CType(MyBase.Item(nIndex), ICustomerActivity)
                Else
                    ' Returning Nothing keeps out-of-range reads silent. A loop written as For i =
                    ' 0 To Count instead of To Count - 1 ends on a Nothing result rather than an
                    ' exception, so the loop body has to handle that value itself.
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads the activity with the given ID. CustomerActivityId is the only key column in this
        ''' schema (KeyPosition 1).
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerActivityId As Long) Implements ICustomerActivities.Fill
            ' The reset comes first so that criteria left over from an earlier fill do not narrow
            ' this one.
            Filter.Reset()
            ' The filter key is the schema property name CustomerActivityId, not the column name
            ' CUS_ACTIVITY_ID, so renaming the property in InitializeSchema means changing this
            ' string to match. For Fill(1234), the filter is left holding the single criterion
            ' CustomerActivityId = 1234 when the parameterless Fill runs.
            Filter.Add("CustomerActivityId", CustomerActivityId)
            ' The filter must already be in place here, because the parameterless Fill loads
            ' according to it.
            Fill()
        End Sub
        ''' <summary>
        ''' The returned index is Count - 1, which is the new item's position only while the base
        ''' Add appends at the end. For the first item added to an empty collection it is 0.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As ICustomerActivity) As Integer Implements ICustomerActivities.Add
            ' No type or duplicate check happens here. The item goes straight to the base Add, and
            ' whatever the base does with Nothing or with an item already present applies
            ' unchanged.
            MyBase.Add(Item)
            ' Count is read after the add, not before, and that is what makes the result the new
            ' index. With two items present before the call, Count becomes 3 and the method
            ' returns 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' This wrapper sets no IsNewObjectFlag of its own. CreateNew below is the member that sets
        ''' that flag explicitly, so the two can hand back objects whose flag was set in different
        ''' places.
        ''' </summary>
        Public Overloads Function AddNew() As ICustomerActivity Implements ICustomerActivities.AddNew
            ' The base result is cast to the item interface. An item of any other type makes the
            ' CType throw InvalidCastException.
            Return CType(MyBase.AddNew(), ICustomerActivity)
        End Function

        ''' <summary>
        ''' CreateNew goes through BaseCreateNew rather than the base AddNew that AddNew uses. This
        ''' method calls no Add itself, so the returned object ends up in the collection only if
        ''' BaseCreateNew places it there.
        ''' </summary>
        Public Overloads Function CreateNew() As ICustomerActivity Implements ICustomerActivities.CreateNew
            ' BO is typed as the general business-object interface so the new-object flag can be
            ' set on it before the result is narrowed to ICustomerActivity on return.
            Dim BO As IBusinessObject
            BO = MyBase.BaseCreateNew()
            ' The flag is set here, before returning, so the caller receives an object already
            ' marked as a new record rather than an existing one.
            BO.IsNewObjectFlag = True
            ' BO is returned as IBusinessObject against a declared ICustomerActivity result, so
            ' the narrowing happens implicitly at run time. An object that does not implement
            ' ICustomerActivity fails that conversion with InvalidCastException.
            Return BO
        End Function

        Public Overloads Sub Remove(ByVal Item As ICustomerActivity) Implements ICustomerActivities.Remove
            ' Remove passes the item straight to the base. This method does not check that Item
            ' belongs to this collection, and the outcome for an item that is not present is
            ' whatever the base Remove does.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' This function is available in the Base layer.
        ''' </summary>
        Public Overridable Function AddContactTrackingRecord() As ICustomerActivity Implements ICustomerActivities.AddContactTrackingRecord
            ' On this class the method always throws NotImplementedException. It is Overridable,
            ' and only an overriding subclass gives it behaviour.
            Throw New NotImplementedException(" AddContactTrackingRecord is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This function is available in the Base layer.
        ''' </summary>
        Public Overridable Function GetAdditionalFilter() As String Implements ICustomerActivities.GetAdditionalFilter
            ' Always throws NotImplementedException on this class. Callers of the interface member
            ' get the exception unless the instance is an overriding subclass.
            Throw New NotImplementedException(" GetAdditionalFilter is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This function is available in the Base layer.
        ''' </summary>
        Public Overridable Function DeleteActivityAndSave(ByVal ActivityId As Long) As Boolean Implements ICustomerActivities.DeleteActivityAndSave
            ' Always throws NotImplementedException on this class. Deleting through this member
            ' needs an overriding subclass.
            Throw New NotImplementedException(" DeleteActivityAndSave is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This function is available in the Base layer.
        ''' </summary>
        Public Overridable Sub SetFilesToDelete(ByVal FileName As String, ByVal FolderName As Long) Implements ICustomerActivities.SetFilesToDelete
            ' Always throws NotImplementedException here. Unlike the three members above, this one
            ' implements no interface member, so it is reachable only through this class or a
            ' subclass.
            Throw New NotImplementedException(" SetFilesToDelete is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Initialize the property schema information.
        ''' </summary>
        ''' <remarks>This method is generated.</remarks>
        Protected Overrides Sub InitializeSchema()

            ' oSchema is local to this method, so each call builds a fresh schema rather than
            ' extending one from an earlier call. It is filled with every property description
            ' before it is passed on at the end.
            Dim oSchema As ISchema
            oSchema = New Schema
            With oSchema
                ' The schema name comes from the list interface's full name, which depends on
                ' InitializeClass having set _ListInterface. A Nothing value there makes FullName
                ' throw NullReferenceException.
                .Name = Me._ListInterface.FullName
                ' ItemCaption is the singular display label for one item, while the collection
                ' itself is named CustomerActivities in InitializeClass.
                .ItemCaption = "Customer Activity"
                ' TableName ties the column-backed properties below to CUS_ACTIVITY. Each
                ' ColumnName set later names a column of this table, and the properties near the
                ' end that set no ColumnName have no column here.
                .TableName = "CUS_ACTIVITY"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
            End With

            ' Every property block follows one pattern: create the info object, set its name,
            ' column, CLR type, kind, caption and rules inside a With block, then add it to
            ' oSchema. The numeric suffix on each variable name is not an order and bears no
            ' relation to PropertySequenceNumber; for example, oPropertyInfo5 has sequence 1 and
            ' oPropertyInfo30 has sequence 5.
            Dim oPropertyInfo As LongValuePropertyInfo
            oPropertyInfo = New LongValuePropertyInfo
            With oPropertyInfo
                .Name = "CustomerActivityId"
                ' ColumnName is the database column and Name is the property name. Fill and every
                ' RelationshipPair below use the Name, so CUS_ACTIVITY_ID appears nowhere else in
                ' this file.
                .ColumnName = "CUS_ACTIVITY_ID"
                ' Type is the CLR type of the value and matches the info class: Long with
                ' LongValuePropertyInfo, and likewise for each Integer, String, Date, Decimal and
                ' Boolean property in this schema.
                .Type = GetType(Long)
                ' The Value kind marks a plain property. The schema uses Code for lookup
                ' properties and List for links, and the properties without a column near the end
                ' are also of the Value kind.
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Activity ID"
                .Description = "This value property displays the activity ID."
                .IsValueType = True
                ' The activity ID is required as well as being the key, and this schema gives it
                ' no DefaultValue.
                .IsRequired = True
                ' This is the only property in the schema with a KeyPosition, so it alone
                ' identifies a row.
                .KeyPosition = 1
                .PropertySequenceNumber = 3
                ' A lower bound of 0 is shared by every NUMERIC_ID column that sets bounds. For
                ' ParentActivityId, 0 is also the default, so an activity with no parent sits on
                ' that bound.
                .MinValue = 0
                ' 999999999999 is twelve nines, far above Integer's maximum of 2,147,483,647. That
                ' is why this and the other NUMERIC_ID columns here are Long.
                .MaxValue = 999999999999
                ' Each block in this schema sets AccessModifier to Public, so every property, link
                ' and column-less value is exposed the same way.
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                ' The advanced-search flag is set only on some properties. Blocks that leave it
                ' out, such as AddedOn or ChangedBy, get whatever value the info class starts
                ' with.
                .IsAvailableforAdvancedSearch = True
            End With
            ' Each Add appends one description. Every Name in this schema is distinct, and several
            ' captions such as Sub ID repeat, so a property has to be found by its Name rather
            ' than by its caption.
            oSchema.Add(oPropertyInfo)

            Dim oPropertyInfo2 As StringValuePropertyInfo
            oPropertyInfo2 = New StringValuePropertyInfo
            With oPropertyInfo2
                ' OrganizationId takes part in the LetterInfo link and, with OrganizationUnitId,
                ' in the MarketCodeInfo, ListCodeInfo and KeyCodeInfo links. Its column ORG_ID is
                ' also named directly by the StaffUserId, Campaign, Fund and Appeal code
                ' parameters.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' The UpperCase rule applies to this value. No padding is set, unlike the
                ' customer-ID columns, so a short value such as ABC stays three characters long.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oPropertyInfo2)

            Dim oPropertyInfo3 As StringValuePropertyInfo
            oPropertyInfo3 = New StringValuePropertyInfo
            With oPropertyInfo3
                ' OrganizationUnitId carries the same required, 8-character, upper-case rules and
                ' ORG TypeRef as OrganizationId. It is the second half of every
                ' organization-scoped lookup and link in this schema.
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oPropertyInfo3)

            Dim oPropertyInfo5 As StringValuePropertyInfo
            oPropertyInfo5 = New StringValuePropertyInfo
            With oPropertyInfo5
                ' MasterCustomerId is not marked required, although the Customer link below needs
                ' it together with SubCustomerId to reach a customer record.
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                ' Sequence numbers here run MasterCustomerId 1, SubCustomerId 2, activity ID 3,
                ' Subsystem 4, then the code properties 5 to 13. This gives an order that differs
                ' from the order in which properties are added to the schema.
                .PropertySequenceNumber = 1
                ' The length is read from the runtime parameters when this schema is built, not
                ' fixed here. Every customer-ID column in the schema uses the same source.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                ' Customer IDs are padded on the left with "0" up to MaxLength with an empty
                ' prefix; with a length of 8, "123" becomes "00000123". The reference, employer,
                ' bill-to, prospect, representing and on-behalf IDs use the same rule, so they
                ' compare with MasterCustomerId in one form.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' CUSTOMER_ID is the TypeRef of all seven customer-ID string columns:
                ' MasterCustomerId, ReferenceMasterCustomer, ProspectId, EmployerMasterCustomer,
                ' BillMasterCustomerId, RepresentingMasterCustomer and OnBehalfMasterCustomer.
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo5)

            Dim oPropertyInfo6 As IntegerValuePropertyInfo
            oPropertyInfo6 = New IntegerValuePropertyInfo
            With oPropertyInfo6
                ' SubCustomerId is the second half of the customer key. It has no DefaultValue and
                ' is not required, unlike the reference, employer and bill-to sub IDs, which
                ' default to 0.
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                .PropertySequenceNumber = 2
                .MinValue = 0
                ' 0 to 999 keeps the sub ID to at most three digits.
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' SUB_SEQUENCE is the TypeRef of every sub-ID column and of OrderLineNumber, yet
                ' their ranges differ: 0 to 999, -999 to 999, or 0 to 9999 for
                ' OnBehalfSubCustomer. The TypeRef alone therefore does not tell the allowed
                ' range.
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo6)

            Dim oPropertyInfo18 As StringValuePropertyInfo
            oPropertyInfo18 = New StringValuePropertyInfo
            With oPropertyInfo18
                ' OrderNumber is a string rather than a number, so the padding rules below act on
                ' its text. It is not required, and nothing in this schema links it to an order
                ' record.
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .MaxLength = 10
                ' Order numbers are also left-padded with "0" to 10 characters, but with prefix
                ' "1". The customer-ID columns use an empty prefix.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' ORDER_NO is used by this property alone. The line number is kept in its own
                ' Integer column, and OrderNoLineNo near the end of the schema is a separate
                ' property with no column.
                .TypeRef = "ORDER_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo18)

            Dim oPropertyInfo19 As IntegerValuePropertyInfo
            oPropertyInfo19 = New IntegerValuePropertyInfo
            With oPropertyInfo19
                ' OrderLineNumber is stored apart from OrderNumber, and no rule in this schema
                ' ties the two together or requires one when the other is set.
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                ' Line numbers accept -999 to 999, negatives included, unlike SubCustomerId's
                ' range of 0 to 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo19)

            Dim oPropertyInfo11 As DateValuePropertyInfo
            oPropertyInfo11 = New DateValuePropertyInfo
            With oPropertyInfo11
                .Name = "ActivityDate"
                .ColumnName = "ACTIVITY_DATE"
                ' ActivityDate is typed Date with the datetime TypeRef, so it can hold a time of
                ' day as well as a date. No DefaultValue is given here, so any starting value for
                ' this required property has to come from outside this schema.
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Date"
                .Description = "This value property displays the date and time."
                .IsValueType = True
                ' The activity date is one of the few required values, together with the activity
                ' ID, organization, org unit, AddedBy, Subsystem and ActivityCode.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The lower-case datetime TypeRef is used by every Date property in this schema,
                ' including the added, changed, follow-up, term and resolved dates.
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo11)

            Dim oPropertyInfo8 As StringValuePropertyInfo
            oPropertyInfo8 = New StringValuePropertyInfo
            With oPropertyInfo8
                .Name = "ActivityText"
                ' ACTIVITY_TEXT is the free-text column on the activity row itself. The Text link
                ' property below reaches a separate ICustomerActivityText record by activity ID,
                ' and that record is distinct from this column.
                .ColumnName = "ACTIVITY_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Activity Text"
                .Description = "This value property displays the activity text."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' No MaxLength is set, so length is bounded only by the column type reference.
                ' Resolution below follows the same pattern.
                .TypeRef = "varchar(max)"
            End With
            oSchema.Add(oPropertyInfo8)

            Dim oPropertyInfo13 As StringValuePropertyInfo
            oPropertyInfo13 = New StringValuePropertyInfo
            With oPropertyInfo13
                .Name = "AddressLabel"
                .ColumnName = "ADDRESS_LABEL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Address Label"
                .Description = "This value property displays the address label."
                .IsValueType = True
                ' An address label may hold up to 800 characters.
                .MaxLength = 800
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The TypeRef is plain varchar, so the 800-character cap comes from MaxLength
                ' rather than from the TypeRef string.
                .TypeRef = "varchar"
            End With
            oSchema.Add(oPropertyInfo13)

            Dim oPropertyInfo20 As StringValuePropertyInfo
            oPropertyInfo20 = New StringValuePropertyInfo
            With oPropertyInfo20
                .Name = "PersonContacted"
                .ColumnName = "PERSON_CONTACTED"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Person Contacted"
                .Description = "This value property displays the name of the person contacted."
                .IsValueType = True
                ' The person contacted is capped at 80 characters under the FULL_NAME TypeRef and,
                ' unlike the user-ID columns, is not upper-cased.
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo20)

            Dim oPropertyInfo25 As BooleanValuePropertyInfo
            oPropertyInfo25 = New BooleanValuePropertyInfo
            With oPropertyInfo25
                .Name = "ResolvedFlag"
                .ColumnName = "RESOLVED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Resolved"
                .Description = "This value property allows you to set the Resolved flag."
                .IsValueType = True
                ' A new record starts unresolved. ResolvedDate further down is a separate date
                ' column.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' YES_NO is the TypeRef of all three flags backed by a column: ResolvedFlag,
                ' DetailDisplayFlag and PrivateContactFlag. Each of them defaults to False.
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo25)

            Dim oPropertyInfo28 As StringValuePropertyInfo
            oPropertyInfo28 = New StringValuePropertyInfo
            With oPropertyInfo28
                ' The reference customer ID takes the same padding and case rules as
                ' MasterCustomerId and feeds the ReferenceCustomer link below. Unlike
                ' MasterCustomerId, it is not offered for advanced search.
                .Name = "ReferenceMasterCustomer"
                .ColumnName = "REFERENCE_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Referenced Customer ID"
                .Description = "This value property displays the Referenced Customer ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oPropertyInfo28)

            Dim oPropertyInfo29 As IntegerValuePropertyInfo
            oPropertyInfo29 = New IntegerValuePropertyInfo
            With oPropertyInfo29
                .Name = "ReferenceSubCustomer"
                .ColumnName = "REFERENCE_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                .DefaultValue = 0
                ' Reference sub IDs allow -999 to 999 and default to 0.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oPropertyInfo29)

            Dim oPropertyInfo35 As DateValuePropertyInfo
            oPropertyInfo35 = New DateValuePropertyInfo
            With oPropertyInfo35
                ' FollowupDate and FollowupActionDate are two independent datetime columns. This
                ' schema sets no order between them and no default for either, so one can be set
                ' while the other stays empty.
                .Name = "FollowupDate"
                .ColumnName = "FOLLOWUP_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Follow-up"
                .Description = "This value property displays the follow-up date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo35)

            Dim oPropertyInfo36 As DateValuePropertyInfo
            oPropertyInfo36 = New DateValuePropertyInfo
            With oPropertyInfo36
                .Name = "FollowupActionDate"
                .ColumnName = "FOLLOWUP_ACTION_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Follow-up Action"
                .Description = "This value property displays any follow-up actions."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo36)

            Dim oPropertyInfo38 As LongValuePropertyInfo
            oPropertyInfo38 = New LongValuePropertyInfo
            With oPropertyInfo38
                .Name = "ParentActivityId"
                .ColumnName = "PARENT_ACTIVITY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Parent Activity ID"
                .Description = "This value property displays the Parent Activity ID."
                .IsValueType = True
                ' The default of 0 lies inside the allowed range of 0 to 999999999999.
                ' FollowUpActivities and ParentActivityRecord both join on this column.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfo38)

            Dim oPropertyInfo39 As StringValuePropertyInfo
            oPropertyInfo39 = New StringValuePropertyInfo
            With oPropertyInfo39
                .Name = "EmailHeader"
                .ColumnName = "EMAIL_HEADER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Email Header"
                .Description = "This value property displays the email header sent to constituent."
                .IsValueType = True
                ' EmailHeader and EmailFileName both carry Medium fill priority, unlike most
                ' columns here, which set none.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The email header uses the COMMENTS_MEDIUM TypeRef with an 80-character cap,
                ' while Comments further down uses COMMENTS_LONG with 2000.
                .TypeRef = "COMMENTS_MEDIUM"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo39)

            Dim oPropertyInfo40 As StringValuePropertyInfo
            oPropertyInfo40 = New StringValuePropertyInfo
            With oPropertyInfo40
                .Name = "EmailFileName"
                ' The column is EMAIL_FILE although the property is EmailFileName. Property and
                ' column names are mapped independently throughout the schema, so code that
                ' filters or links must use the Name, as Fill does.
                .ColumnName = "EMAIL_FILE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Email File"
                .Description = "This value property displays the saved email file name."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo40)

            Dim oPropertyInfo9 As StringValuePropertyInfo
            oPropertyInfo9 = New StringValuePropertyInfo
            With oPropertyInfo9
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any comments associated with this record."
                .IsValueType = True
                ' Comments allow up to 2000 characters, against 80 for the email header and person
                ' contacted.
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo9)

            Dim oPropertyInfo56 As StringValuePropertyInfo
            oPropertyInfo56 = New StringValuePropertyInfo
            With oPropertyInfo56
                ' MarketCode has no Capitalization rule, unlike LetterId, so this schema leaves
                ' its case as given. It is the code part of the MarketCodeInfo link, which matches
                ' it together with the organization pair.
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Market Code"
                .Description = "This code property displays the Market code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo56)

            Dim oPropertyInfo53 As StringValuePropertyInfo
            oPropertyInfo53 = New StringValuePropertyInfo
            With oPropertyInfo53
                ' ListCode has the same 24-character cap and plain varchar TypeRef as MarketCode,
                ' and it is the code part of the ListCodeInfo link.
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "List Code"
                .Description = "This code property displays the List code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo53)

            Dim oPropertyInfo63 As StringValuePropertyInfo
            oPropertyInfo63 = New StringValuePropertyInfo
            With oPropertyInfo63
                ' ProspectId is padded and upper-cased like the other customer IDs. Unlike the
                ' reference, employer and on-behalf IDs, however, it feeds no link property in
                ' this schema.
                .Name = "ProspectId"
                .ColumnName = "PROSPECT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Prospect ID"
                .Description = "This value property displays the prospect ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo63)

            Dim oPropertyInfo67 As BooleanValuePropertyInfo
            oPropertyInfo67 = New BooleanValuePropertyInfo
            With oPropertyInfo67
                ' The detail-display flag defaults to False like the other flag columns. Unlike
                ' ResolvedFlag and PrivateContactFlag, it is not offered for advanced search.
                .Name = "DetailDisplayFlag"
                .ColumnName = "DETAIL_DISPLAY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Display Detail"
                .Description = "This value property displays the display detail."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oPropertyInfo67)

            Dim oPropertyInfo4 As StringValuePropertyInfo
            oPropertyInfo4 = New StringValuePropertyInfo
            With oPropertyInfo4
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                ' AddedBy is required and upper-cased, up to 20 characters. ChangedBy follows the
                ' same length and case rule but is not required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oPropertyInfo4)

            Dim oPropertyInfoAddedOn As DateValuePropertyInfo
            oPropertyInfoAddedOn = New DateValuePropertyInfo
            With oPropertyInfoAddedOn
                ' AddedOn and ChangedOn have no DefaultValue and neither is required, while
                ' AddedBy is required. This schema therefore sets no rule that fills the two
                ' dates.
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date that this record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfoAddedOn)

            Dim oPropertyInfo7 As StringValuePropertyInfo
            oPropertyInfo7 = New StringValuePropertyInfo
            With oPropertyInfo7
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oPropertyInfo7)

            Dim oPropertyInfo12 As DateValuePropertyInfo
            oPropertyInfo12 = New DateValuePropertyInfo
            With oPropertyInfo12
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date that the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfo12)

            Dim oPropertyInfo14 As LongValuePropertyInfo
            oPropertyInfo14 = New LongValuePropertyInfo
            With oPropertyInfo14
                ' ConcurrencyId has its own CONCURRENCY_ID TypeRef rather than NUMERIC_ID,
                ' although its bounds of 0 to 999999999999 match those of the numeric ID columns.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the ID of the selected currency."
                .IsValueType = True
                ' Defaults to 0, the lowest value the 0 to 999999999999 range allows.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oPropertyInfo14)

            Dim oPropertyInfo16 As StringValuePropertyInfo
            oPropertyInfo16 = New StringValuePropertyInfo
            With oPropertyInfo16
                ' The employer ID follows the customer-ID rules and, together with
                ' EmployerSubCustomer, feeds the Employer link. It is not offered for advanced
                ' search.
                .Name = "EmployerMasterCustomer"
                .ColumnName = "EMPLOYER_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Employer ID"
                .Description = "This value property displays the employer ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oPropertyInfo16)

            Dim oPropertyInfo17 As IntegerValuePropertyInfo
            oPropertyInfo17 = New IntegerValuePropertyInfo
            With oPropertyInfo17
                ' EmployerSubCustomer defaults to 0 and allows -999 to 999, the same as
                ' ReferenceSubCustomer, while the bill-to and representing sub IDs start at 0.
                .Name = "EmployerSubCustomer"
                .ColumnName = "EMPLOYER_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oPropertyInfo17)

            Dim oPropertyInfo21 As StringValuePropertyInfo
            oPropertyInfo21 = New StringValuePropertyInfo
            With oPropertyInfo21
                ' BillMasterCustomerId and BillSubCustomerId form a customer-style pair, but no
                ' link property in this schema uses them.
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill-To ID"
                .Description = "This value property displays the Bill-To ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oPropertyInfo21)

            Dim oPropertyInfo22 As IntegerValuePropertyInfo
            oPropertyInfo22 = New IntegerValuePropertyInfo
            With oPropertyInfo22
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                .DefaultValue = 0
                ' The default of 0 sits on the lower bound of this range. A value of -1 is outside
                ' the range here, though it lies inside EmployerSubCustomer's range of -999 to
                ' 999.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oPropertyInfo22)

            Dim oPropertyInfo47 As StringValuePropertyInfo
            oPropertyInfo47 = New StringValuePropertyInfo
            With oPropertyInfo47
                ' ParentProduct and ProductCode share the PRODUCT_CODE TypeRef and the
                ' 24-character cap. Neither is linked to a product record here, and the
                ' ReferenceProducts list below is keyed on CustomerActivityId rather than on these
                ' columns.
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oPropertyInfo47)

            Dim oPropertyInfo48 As StringValuePropertyInfo
            oPropertyInfo48 = New StringValuePropertyInfo
            With oPropertyInfo48
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oPropertyInfo48)

            Dim oPropertyInfo51 As DecimalValuePropertyInfo
            oPropertyInfo51 = New DecimalValuePropertyInfo
            With oPropertyInfo51
                .Name = "BaseTotalAmount"
                .ColumnName = "BASE_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Amount"
                .Description = "This value property displays the total amount due."
                .IsValueType = True
                ' The bound is thirteen nines before the point and two after, 15 significant
                ' digits in all, for example -9999999999999.99 to 9999999999999.99.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oPropertyInfo51)

            Dim oPropertyInfo85 As BooleanValuePropertyInfo
            oPropertyInfo85 = New BooleanValuePropertyInfo
            With oPropertyInfo85
                ' With a default of False, a new record is not marked private unless the flag is
                ' set explicitly.
                .Name = "PrivateContactFlag"
                .ColumnName = "PRIVATE_CONTACT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Mark Private"
                .Description = "This value property allows you to set the PrivateContact flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo85)

            Dim oPropertyInfo98 As LongValuePropertyInfo
            oPropertyInfo98 = New LongValuePropertyInfo
            With oPropertyInfo98
                .Name = "OrderQuantity"
                .ColumnName = "ORDER_QTY"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Quantity"
                .Description = "This value property displays the order quantity."
                .IsValueType = True
                .DefaultValue = 0
                ' ±9,999,999,999 lies beyond Integer's ±2,147,483,647, so the quantity must be a
                ' Long.
                .MinValue = -9999999999
                .MaxValue = 9999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            oSchema.Add(oPropertyInfo98)

            Dim oPropertyInfo101 As StringValuePropertyInfo
            oPropertyInfo101 = New StringValuePropertyInfo
            With oPropertyInfo101
                .Name = "LetterId"
                .ColumnName = "LETTER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Standard Letter ID"
                .Description = "This value property displays the standard letter ID."
                .IsValueType = True
                .MaxLength = 24
                ' The letter ID is upper-cased. It joins LetterInfo together with the organization
                ' columns.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo101)

            Dim oPropertyInfo106 As StringValuePropertyInfo
            oPropertyInfo106 = New StringValuePropertyInfo
            With oPropertyInfo106
                ' KeyCode has no MaxLength, unlike MarketCode and ListCode, which stop at 24. It
                ' is the code part of the KeyCodeInfo link.
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Key Code"
                .Description = "This code property displays the Key code."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oPropertyInfo106)

            Dim oPropertyInfo27 As LongValuePropertyInfo
            oPropertyInfo27 = New LongValuePropertyInfo
            With oPropertyInfo27
                ' The committee member ID has the numeric-ID range but no link property. Together
                ' with the term dates and the position codes, it forms a group that this schema
                ' does not tie to any committee record.
                .Name = "CommitteeMemberId"
                .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Member"
                .Description = "This value property displays the ID of the committee member."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfo27)

            Dim oPropertyInfo42 As DateValuePropertyInfo
            oPropertyInfo42 = New DateValuePropertyInfo
            With oPropertyInfo42
                ' The term begin and end dates are independent datetime columns, and nothing here
                ' requires the end date to follow the begin date.
                .Name = "CommitteeTermBeginDate"
                .ColumnName = "COMMITTEE_TERM_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Term Begin"
                .Description = "This value property displays the start date of the committee membership term."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfo42)

            Dim oPropertyInfo43 As DateValuePropertyInfo
            oPropertyInfo43 = New DateValuePropertyInfo
            With oPropertyInfo43
                .Name = "CommitteeTermEndDate"
                .ColumnName = "COMMITTEE_TERM_END_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Term End"
                .Description = "This value property displays the end date of the committee membership term."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfo43)

            Dim oPropertyInfo75 As StringValuePropertyInfo
            oPropertyInfo75 = New StringValuePropertyInfo
            With oPropertyInfo75
                ' The representing customer ID follows the customer-ID rules. Unlike the employer
                ' and on-behalf pairs, it and RepresentingSubCustomer feed no link property.
                .Name = "RepresentingMasterCustomer"
                .ColumnName = "REPRESENTING_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Representing"
                .Description = "This value property displays the MasterCustomer representation."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oPropertyInfo75)

            Dim oPropertyInfo76 As IntegerValuePropertyInfo
            oPropertyInfo76 = New IntegerValuePropertyInfo
            With oPropertyInfo76
                ' This sub ID has no DefaultValue, unlike the reference, employer and bill-to sub
                ' IDs, which default to 0.
                .Name = "RepresentingSubCustomer"
                .ColumnName = "REPRESENTING_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the SubCustomer representation."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oPropertyInfo76)

            Dim oPropertyInfo77 As DateValuePropertyInfo
            oPropertyInfo77 = New DateValuePropertyInfo
            With oPropertyInfo77
                ' ResolvedDate is a plain datetime column. Nothing in this schema sets it from
                ' ResolvedFlag or sets the flag from it, so the two can disagree.
                .Name = "ResolvedDate"
                .ColumnName = "RESOLVED_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Resolved Date"
                .Description = "This value property displays the date an issue was resolved."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPropertyInfo77)

            Dim oPropertyInfo2501 As IntegerValuePropertyInfo
            oPropertyInfo2501 = New IntegerValuePropertyInfo
            With oPropertyInfo2501
                ' ActivityMessageId is an Integer with no MinValue or MaxValue. It is the value
                ' that the CustomerActivityOutlookMsgInfo link matches against
                ' CustomerActivityMsgId.
                .Name = "ActivityMessageId"
                .ColumnName = "CUS_ACTIVITY_MSG_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Activity Message Id"
                .Description = "This value property displays ths activity message ID."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfo2501)

            Dim oPropertyInfo6311 As StringValuePropertyInfo
            oPropertyInfo6311 = New StringValuePropertyInfo
            With oPropertyInfo6311
                ' PlanId is a 24-character string with no link property, and it is separate from
                ' the Long FundRaisingProspectMovesPlanId that the ProspectMovesPlanInfo link
                ' uses.
                .Name = "PlanId"
                .ColumnName = "PLAN_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Plan Id"
                .Description = "This value property displays the value of PlanId"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oPropertyInfo6311)

            ' ABS_SUBMISSION_ID is marked as IsReadOnly.OnInsert and IsReadOnly.OnUpdate = true.
            Dim oPropertyInfo12001 As LongValuePropertyInfo
            oPropertyInfo12001 = New LongValuePropertyInfo
            With oPropertyInfo12001
                .Name = "AbstractSubmissionId"
                .ColumnName = "ABS_SUBMISSION_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Abstract Submission Id"
                .Description = "This value property displays the Abstract Submission Id."
                .IsValueType = True
                ' Both read-only flags are set together, so inserts and updates made through this
                ' object do not set the value.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' AbstractSubmissionId carries Medium fill priority, the same level as EmailHeader
                ' and EmailFileName. NTSSentMessageUniqueID is the only property set to High.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfo12001)

            Dim oPropertyInfoNTSSentMessageUniqueID As StringValuePropertyInfo
            oPropertyInfoNTSSentMessageUniqueID = New StringValuePropertyInfo
            With oPropertyInfoNTSSentMessageUniqueID
                .Name = "NTSSentMessageUniqueID"
                .ColumnName = "NTS_SENT_MESSAGE_UNIQUE_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Notification Sent Message Unique ID"
                .Description = "This value property displays the notification sent message unique Id."
                .IsValueType = True
                ' This string key is the value NotificationSentMessage matches on, and it carries
                ' High fill priority.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.High
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oPropertyInfoNTSSentMessageUniqueID)

            Dim oPropertyInfoOutlookActivityID As StringValuePropertyInfo
            oPropertyInfoOutlookActivityID = New StringValuePropertyInfo
            With oPropertyInfoOutlookActivityID
                ' Neither OutlookActivityId nor OutlookConversationId sets a MaxLength. The number
                ' 36 appears only inside the TypeRef string VARCHAR(36), so any length limit on
                ' them depends on how the TypeRef is applied.
                .Name = "OutlookActivityId"
                .ColumnName = "OUTLOOK_ACTIVITY_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Outlook Activity Id"
                .Description = "This value property displays the Outlook typed activity Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "VARCHAR(36)"
            End With
            oSchema.Add(oPropertyInfoOutlookActivityID)

            Dim oPropertyInfoOutlookConversationID As StringValuePropertyInfo
            oPropertyInfoOutlookConversationID = New StringValuePropertyInfo
            With oPropertyInfoOutlookConversationID
                .Name = "OutlookConversationId"
                .ColumnName = "OUTLOOK_CONVERSATION_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Outlook Conversation Id"
                .Description = "This value property displays the Outlook typed conversation Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "VARCHAR(36)"
            End With
            oSchema.Add(oPropertyInfoOutlookConversationID)
            ' The fundraising plan ID is a Long with the same 0 to 999999999999 range as the other
            ' numeric IDs. ProspectMovesPlanInfo joins on it.
            Dim oPropertyInfoFundRaisingProspectMovesPlanId As LongValuePropertyInfo
            oPropertyInfoFundRaisingProspectMovesPlanId = New LongValuePropertyInfo
            With oPropertyInfoFundRaisingProspectMovesPlanId
                .Name = "FundRaisingProspectMovesPlanId"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Prospect Moves Plan Id"
                .Description = "Fund Raising Prospect Moves Plan Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfoFundRaisingProspectMovesPlanId)

            Dim oPropertyInfoFundRaisingProspectMovesPlanTaskName As StringValuePropertyInfo
            oPropertyInfoFundRaisingProspectMovesPlanTaskName = New StringValuePropertyInfo
            With oPropertyInfoFundRaisingProspectMovesPlanTaskName
                ' The task name is a 24-character string stored beside the plan ID, and no link
                ' property uses it.
                .Name = "FundRaisingProspectMovesPlanTaskName"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_TASK_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Task Name"
                .Description = "Fund Raising Prospect Moves Plan Task Name"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oPropertyInfoFundRaisingProspectMovesPlanTaskName)

            ' The appeal activity ID is the key that the AppealActivity link matches on.
            Dim oPropertyInfoFundRaisingAppealActivityId As LongValuePropertyInfo
            oPropertyInfoFundRaisingAppealActivityId = New LongValuePropertyInfo
            With oPropertyInfoFundRaisingAppealActivityId
                .Name = "FundRaisingAppealActivityId"
                .ColumnName = "FND_APPEAL_ACTIVITY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appeal Activity ID"
                .Description = "This value property displays the appeal activity ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oPropertyInfoFundRaisingAppealActivityId)

            Dim oPropertyInfo55 As StringValuePropertyInfo
            oPropertyInfo55 = New StringValuePropertyInfo
            With oPropertyInfo55
                ' Resolution is unbounded text under varchar(max), like ActivityText. It has no
                ' connection in this schema to ResolvedFlag or ResolvedDate.
                .Name = "Resolution"
                .ColumnName = "RESOLUTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Resolution"
                .Description = "This value property displays the resolution."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar(max)"
            End With
            oSchema.Add(oPropertyInfo55)

            Dim oPropertyInfo147 As StringValuePropertyInfo
            oPropertyInfo147 = New StringValuePropertyInfo
            With oPropertyInfo147
                ' The on-behalf customer ID follows the customer-ID rules and, with
                ' OnBehalfSubCustomer, feeds the OnBehalfCustomer link.
                .Name = "OnBehalfMasterCustomer"
                .ColumnName = "ON_BEHALF_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "On Behalf Master Customer"
                .Description = "This value property dislays the On Behalf Master Customer ID"
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oPropertyInfo147)
            Dim oPropertyInfo148 As IntegerValuePropertyInfo
            oPropertyInfo148 = New IntegerValuePropertyInfo
            With oPropertyInfo148
                .Name = "OnBehalfSubCustomer"
                .ColumnName = "ON_BEHALF_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "On Behalf Sub ID"
                .Description = "This value property dislays the On Behalf Sub Customer ID"
                .IsValueType = True
                .MinValue = 0
                ' MaxValue 9999 allows four digits. A value such as 1500 is allowed here, though
                ' it lies outside this schema's range of 0 to 999 for SubCustomerId.
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oPropertyInfo148)

            Dim oPropertyInfo149 As StringValuePropertyInfo
            oPropertyInfo149 = New StringValuePropertyInfo
            With oPropertyInfo149
                ' This code is upper-cased and capped at 24 characters. The letter file name
                ' stored beside it has the FILE_NAME TypeRef and no cap.
                .Name = "MKT800EmailMessageCode"
                .ColumnName = "MKT800_EMAIL_MESSAGE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "MKT800 Email Message Code"
                .Description = "This column stores the e-mail message code used for MKT800"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(oPropertyInfo149)

            Dim oPropertyInfo150 As StringValuePropertyInfo
            oPropertyInfo150 = New StringValuePropertyInfo
            With oPropertyInfo150
                .Name = "MKT800STDLetterFileName"
                .ColumnName = "MKT800_STD_LETTER_FILE_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "MKT800 STD Letter File Name"
                .Description = "This property gives the STD Letter File Name send with the MKT800 process"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FILE_NAME"
            End With
            oSchema.Add(oPropertyInfo150)

            Dim oPropertyInfo151 As StringValuePropertyInfo
            oPropertyInfo151 = New StringValuePropertyInfo
            With oPropertyInfo151
                ' ListSegment shares the FILE_NAME TypeRef with the letter file name above and
                ' sets no MaxLength. Nothing in this schema links it to ListCode or ListCodeInfo.
                .Name = "ListSegment"
                .ColumnName = "LIST_SEGMENT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "List Segment"
                .Description = "This property gives the list segment of the third party vendors"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FILE_NAME"
            End With
            oSchema.Add(oPropertyInfo151)

            ' From here on, the code properties set no MaxLength or TypeRef. Their Type is the
            ' lookup class that supplies the allowed values.
            Dim oPropertyInfo30 As CodePropertyInfo
            oPropertyInfo30 = New CodePropertyInfo
            With oPropertyInfo30
                .Name = "CallTypeCode"
                .ColumnName = "CALL_TYPE_CODE"
                ' IsValueType is True on every code property, as on the value properties, while
                ' every List property below sets it to False.
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' AppCode supplies the choices for most code properties. AppSubcode serves the
                ' three subcode properties, and SecUser, AppSubsystem, CampaignList, FundList and
                ' AppealList each serve one property.
                .Type = GetType(AppCode)
                .Caption = "Call Type"
                .Description = "This code property displays the Call Type code."
                ' Call Type has sequence 5, Topic 6 and Subject 7, so the three appear in the
                ' order in which each narrows the next.
                .PropertySequenceNumber = 5
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Both parameters are literals, marked False, so every record gets the same Call
                ' Type list regardless of its own Subsystem value.
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TYPE", False))
            End With
            oSchema.Add(oPropertyInfo30)

            Dim oPropertyInfo62 As CodePropertyInfo
            oPropertyInfo62 = New CodePropertyInfo
            With oPropertyInfo62
                ' CallTopicCode uses the literal MRM and CALL_TOPIC parameters. Its stored value
                ' is what CallTopicSubcode reads through its CALL_TOPIC_CODE parameter, so
                ' changing the topic can leave behind a subject chosen under the old topic.
                .Name = "CallTopicCode"
                .ColumnName = "CALL_TOPIC_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Topic"
                .Description = "This code property displays the Call Topic code."
                .PropertySequenceNumber = 6
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
            End With
            oSchema.Add(oPropertyInfo62)

            Dim oPropertyInfo83 As CodePropertyInfo
            oPropertyInfo83 = New CodePropertyInfo
            With oPropertyInfo83
                .Name = "CallTopicSubcode"
                .ColumnName = "CALL_TOPIC_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' The Subject is an AppSubcode, not an AppCode. It sits under the CALL_TOPIC type
                ' shared with CallTopicCode above, with the parent code supplied from the row.
                .Type = GetType(AppSubcode)
                .Caption = "Subject"
                .Description = "This code property displays the Call Topic subcode."
                .PropertySequenceNumber = 7
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
                ' In every code parameter of this schema, the third argument is True exactly where
                ' the second argument names a column of this same row, such as CALL_TOPIC_CODE,
                ' SUBSYSTEM, ACTIVITY_CODE or ORG_ID. Where it is False, the second argument is a
                ' fixed literal. Here the Subject choices are therefore narrowed by the record's
                ' own Call Topic value. Renaming that column breaks this lookup as well.
                .Parameters.Add(New CodeParameter("Code", "CALL_TOPIC_CODE", True))
            End With
            oSchema.Add(oPropertyInfo83)

            Dim oPropertyInfo23 As CodePropertyInfo
            oPropertyInfo23 = New CodePropertyInfo
            With oPropertyInfo23
                .Name = "CustomerClassCode"
                .ColumnName = "CUSTOMER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Customer Class"
                .Description = "This code property displays the Customer Class code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Customer class and status are looked up under the fixed CUS subsystem, not under
                ' this row's Subsystem.
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            oSchema.Add(oPropertyInfo23)

            Dim oPropertyInfo24 As CodePropertyInfo
            oPropertyInfo24 = New CodePropertyInfo
            With oPropertyInfo24
                ' Customer status uses the same fixed CUS subsystem as customer class, with
                ' CUSTOMER_STATUS as its type, and neither list is narrowed by any other column of
                ' this row.
                .Name = "CustomerStatusCode"
                .ColumnName = "CUSTOMER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Customer Status"
                .Description = "This code property displays the Customer Status code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            oSchema.Add(oPropertyInfo24)

            Dim oPropertyInfo89 As CodePropertyInfo
            oPropertyInfo89 = New CodePropertyInfo
            With oPropertyInfo89
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Rate Structure."
                ' RateStructure has sequence 12 and RateCode 13, the two highest sequence numbers
                ' in the schema.
                .PropertySequenceNumber = 12
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
                ' Rate Structure values are looked up under the subsystem stored on this same row,
                ' so the available choices change with Subsystem. Subsystem is a required
                ' property.
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            oSchema.Add(oPropertyInfo89)

            Dim oPropertyInfo77Code As CodePropertyInfo
            oPropertyInfo77Code = New CodePropertyInfo
            With oPropertyInfo77Code
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Rate Code"
                .Description = "This code property displays the Rate Code."
                .PropertySequenceNumber = 13
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
                ' This uses the same row-driven subsystem lookup as RateStructure. The two lists
                ' follow whatever Subsystem the record holds.
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            oSchema.Add(oPropertyInfo77Code)

            Dim oPropertyInfo9501 As CodePropertyInfo
            oPropertyInfo9501 = New CodePropertyInfo
            With oPropertyInfo9501
                ' ActivityCode is looked up under the fixed CUS subsystem, not under the row's
                ' Subsystem property, even though Subsystem is also required. The two are
                ' independent inputs.
                .Name = "ActivityCode"
                .ColumnName = "activity_code"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Activity"
                .Description = "This code property displays the Activity code."
                ' Activity has sequence 8 and Sub-Activity 9, which places them after Subsystem at
                ' 4 and the call codes at 5 to 7.
                .PropertySequenceNumber = 8
                ' ActivityCode and Subsystem are the only required code properties.
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
            End With
            oSchema.Add(oPropertyInfo9501)

            Dim oPropertyInfo9502 As CodePropertyInfo
            oPropertyInfo9502 = New CodePropertyInfo
            With oPropertyInfo9502
                .Name = "ActivitySubcode"
                .ColumnName = "activity_subcode"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Activity"
                .Description = "This code property displays the Activity subcode."
                .PropertySequenceNumber = 9
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
                ' Sub-Activity choices are looked up under the Activity code held on the same row.
                ' An ActivitySubcode value is only meaningful together with the ActivityCode it
                ' was chosen under.
                .Parameters.Add(New CodeParameter("Code", "ACTIVITY_CODE", True))
            End With
            oSchema.Add(oPropertyInfo9502)

            Dim oPropertyInfo102 As CodePropertyInfo
            oPropertyInfo102 = New CodePropertyInfo
            With oPropertyInfo102
                ' The position list is fixed to the COM subsystem and the POSITION type. Its
                ' stored value is what CommitteePositionSubCode narrows on.
                .Name = "CommitteePositionCode"
                .ColumnName = "COMMITTEE_POSITION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Committee Position"
                .Description = "This code property displays the Committee Position code."
                .PropertySequenceNumber = 10
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "COM", False))
                .Parameters.Add(New CodeParameter("TYPE", "POSITION", False))
            End With
            oSchema.Add(oPropertyInfo102)

            Dim oPropertyInfo103 As CodePropertyInfo
            oPropertyInfo103 = New CodePropertyInfo
            With oPropertyInfo103
                .Name = "CommitteePositionSubCode"
                .ColumnName = "COMMITTEE_POSITION_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Position"
                .Description = "This code property displays the Committee Position subcode."
                .PropertySequenceNumber = 11
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))
                .Parameters.Add(New CodeParameter("Type", "POSITION", False))
                ' Sub-Position choices are looked up under this row's COMMITTEE_POSITION_CODE. The
                ' subcode is only meaningful together with that position code.
                .Parameters.Add(New CodeParameter("Code", "COMMITTEE_POSITION_CODE", True))
            End With
            oSchema.Add(oPropertyInfo103)

            Dim oPropertyInfo113 As CodePropertyInfo
            oPropertyInfo113 = New CodePropertyInfo
            With oPropertyInfo113
                .Name = "StaffUserId"
                .ColumnName = "STAFF_USER_ID"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' The staff user lookup uses SecUser as its code type rather than AppCode.
                .Type = GetType(SecUser)
                .Caption = "Staff Assigned"
                .Description = "This code property displays the Staff User ID (the staff assigned)."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Staff users are listed per organization and org unit, both taken from this row.
                ' The list reflects the org values the record holds at the time it is read.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            oSchema.Add(oPropertyInfo113)

            Dim oPropertyInfo115 As CodePropertyInfo
            oPropertyInfo115 = New CodePropertyInfo
            With oPropertyInfo115
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' Subsystem has no parameters of its own, yet RateStructure, RateCode and
                ' AuthorRoleCode all read their choices through this column.
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                ' Subsystem has sequence 4, ahead of RateStructure at 12 and RateCode at 13, both
                ' of which read their choices through it.
                .PropertySequenceNumber = 4
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo115)

            Dim oPropertyInfo82 As CodePropertyInfo
            oPropertyInfo82 = New CodePropertyInfo
            With oPropertyInfo82
                .Name = "AuthorRoleCode"
                .ColumnName = "AUTHOR_ROLE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Author Role Code"
                .Description = "This code property displays the Author Role code."
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Author Role choices also follow this row's subsystem. Both read-only flags are
                ' set, so this object is not the place to change the value on insert or on update.
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
                .Parameters.Add(New CodeParameter("Type", "AUTHOR_ROLE", False))
            End With
            oSchema.Add(oPropertyInfo82)

            Dim oPropertyInfo31 As CodePropertyInfo
            oPropertyInfo31 = New CodePropertyInfo
            With oPropertyInfo31
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CampaignList)
                .Caption = "Campaign"
                .Description = "This code property displays the Campaign."
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The Campaign, Fund and Appeal lists all use this same org and org-unit scoping
                ' from the row's own ORG_ID and ORG_UNIT_ID.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            oSchema.Add(oPropertyInfo31)

            Dim oPropertyInfo49 As CodePropertyInfo
            oPropertyInfo49 = New CodePropertyInfo
            With oPropertyInfo49
                ' The Fund choices come from FundList rather than AppCode and are scoped by the
                ' same organization pair as Campaign.
                .Name = "Fund"
                .ColumnName = "FUND"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(FundList)
                .Caption = "Fund"
                .Description = "This code property displays the Fund."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            oSchema.Add(oPropertyInfo49)

            Dim oPropertyInfoAppeal As CodePropertyInfo
            oPropertyInfoAppeal = New CodePropertyInfo
            With oPropertyInfoAppeal
                ' The Appeal choices come from AppealList under the same row-based organization
                ' scoping. AppealActivityCode below is a separate code lookup under FND.
                .Name = "Appeal"
                .ColumnName = "APPEAL"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppealList)
                .Caption = "Appeal"
                .Description = "This code property displays the Appeal."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            oSchema.Add(oPropertyInfoAppeal)

            Dim oPropertyInfoFundRaisingAppealActivityCode As CodePropertyInfo
            oPropertyInfoFundRaisingAppealActivityCode = New CodePropertyInfo
            With oPropertyInfoFundRaisingAppealActivityCode
                .Name = "AppealActivityCode"
                .ColumnName = "APPEAL_ACTIVITY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' Appeal activity codes come from the fixed FND subsystem.
                .Type = GetType(AppCode)
                .Caption = "Appeal Activity"
                .Description = "This code property displays the  Appeal Activity codes."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))
            End With
            oSchema.Add(oPropertyInfoFundRaisingAppealActivityCode)


            Dim oPropertyInfos0 As ListPropertyInfo
            oPropertyInfos0 = New ListPropertyInfo
            With oPropertyInfos0
                ' Text is one of the five composition links in this schema, together with
                ' CustomerActivityOutlookMsgInfo, ReferenceProducts, MoreSubjects and
                ' ActivityDocs. Every other link is an assignation. The Caption of Text is empty.
                .Name = "Text"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityText)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the Activity Text object based on the Activity Id of the contact tracking record."
                .IsValueType = False
                ' TargetCollectionInterface names the collection type that holds the target items,
                ' while Type names the item. For Text these are ICustomerActivityTextList and
                ' ICustomerActivityText.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityTextList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This is a composition keyed on CustomerActivityId. MinOccurs 0 with MaxOccurs 1
                ' allows an activity to have either no text record or exactly one.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos0)

            Dim oPropertyInfos1 As ListPropertyInfo
            oPropertyInfos1 = New ListPropertyInfo
            With oPropertyInfos1
                ' Customer describes zero or one owning customer per activity, reached through the
                ' MasterCustomerId and SubCustomerId pair.
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Customer Record"
                .Description = "This list property displays the customer record to which an activity belongs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' A customer is identified by MasterCustomerId and SubCustomerId together, kept in
                ' separate columns. Both pairs are needed to reach one customer record.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                ' This is an assignation, the same relationship type as every customer-record link
                ' in this schema: Customer, ReferenceCustomer, Employer and OnBehalfCustomer.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos1)

            Dim oPropertyInfos6 As ListPropertyInfo
            oPropertyInfos6 = New ListPropertyInfo
            With oPropertyInfos6
                .Name = "FollowUpActivities"
                ' Type and TargetCollectionInterface are both ICustomerActivities, the interface
                ' this class implements, so follow-up activities are described as the same kind of
                ' collection as this one.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Follow Up Activities"
                .Description = "This list property returns any follow-up activities for a contact record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This is a self-reference: this activity's CustomerActivityId is matched against
                ' the ParentActivityId of other activities. It is the reverse of
                ' ParentActivityRecord below. MaxOccurs 0 is the value this schema gives every
                ' collection-typed link, while single-record links use 1.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "ParentActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos6)

            Dim oPropertyInfos7 As ListPropertyInfo
            oPropertyInfos7 = New ListPropertyInfo
            With oPropertyInfos7
                .Name = "ReferenceCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Reference Customer"
                .Description = "This list property displays the customer record containing the reference customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The reference customer reuses the customer key pair, mapping this row's
                ' REFERENCE_MAST_CUST and REFERENCE_SUB_CUST onto MasterCustomerId and
                ' SubCustomerId.
                .Relationship.Add(New RelationshipPair("ReferenceMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("ReferenceSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos7)

            Dim oPropertyInfos8 As ListPropertyInfo
            oPropertyInfos8 = New ListPropertyInfo
            With oPropertyInfos8
                .Name = "Employer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Employer"
                .Description = "This list property displays the customer record containing the employer customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The employer link maps the EMPLOYER_* column pair onto the same customer key, so
                ' both columns must be set to reach a single employer record.
                .Relationship.Add(New RelationshipPair("EmployerMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("EmployerSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos8)

            Dim oPropertyInfos19 As ListPropertyInfo
            oPropertyInfos19 = New ListPropertyInfo
            With oPropertyInfos19
                .Name = "ParentActivityRecord"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivity)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Parent Activity Record"
                .Description = "This list property links to the parent activity record for follow-up."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This runs in the opposite direction from FollowUpActivities. This row's
                ' ParentActivityId is matched to the parent's CustomerActivityId, so both lists
                ' depend on the PARENT_ACTIVITY_ID column staying consistent.
                .Relationship.Add(New RelationshipPair("ParentActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos19)

            Dim oPropertyInfos13 As ListPropertyInfo
            oPropertyInfos13 = New ListPropertyInfo
            With oPropertyInfos13
                .Name = "LetterInfo"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Letter Information"
                .Description = "This value property displays the standard letter information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationStandardLetters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The letter is found by LetterId within the organization. The org-unit pair is
                ' the only one of the three passed False as its third argument.
                .Relationship.Add(New RelationshipPair("LetterId", "LetterId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos13)

            Dim oPropertyInfos1801 As ListPropertyInfo
            oPropertyInfos1801 = New ListPropertyInfo
            With oPropertyInfos1801
                .Name = "CustomerActivityOutlookMsgInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "CustomerActivityOutlookMsgInfo"
                .Description = "This list property displays the Outlook message logged as a customer activity."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This is joined on the message column ActivityMessageId, matched to
                ' CustomerActivityMsgId. It is not joined on the activity ID that the other child
                ' lists use.
                .Relationship.Add(New RelationshipPair("ActivityMessageId", "CustomerActivityMsgId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos1801)

            Dim oPropertyInfos111 As ListPropertyInfo
            oPropertyInfos111 = New ListPropertyInfo
            With oPropertyInfos111
                .Name = "StaffUserInfo"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Staff User"
                .Description = "This list property displays the Staff User's information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The StaffUserId column feeds both the code lookup defined above and this record
                ' link, where it is matched to the security user's UserId.
                .Relationship.Add(New RelationshipPair("StaffUserId", "UserId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos111)

            Dim oPropertyInfosNotificationSentMessage As ListPropertyInfo
            oPropertyInfosNotificationSentMessage = New ListPropertyInfo
            With oPropertyInfosNotificationSentMessage
                .Name = "NotificationSentMessage"
                .Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Notification Sent Message"
                .Description = "This list property returns the notification sent message information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The notification message is reached through the string key
                ' NTSSentMessageUniqueID, matched to the target's Uniqueid.
                .Relationship.Add(New RelationshipPair("NTSSentMessageUniqueID", "Uniqueid", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfosNotificationSentMessage)

            Dim oPropertyInfos112 As ListPropertyInfo
            oPropertyInfos112 = New ListPropertyInfo
            With oPropertyInfos112
                .Name = "MarketCodeInfo"
                .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Market Code Info"
                .Description = "This list property displays the market code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Market masters are keyed by organization, org unit and code together, so the
                ' same market code under another org unit resolves to a different record. Every
                ' pair in this link and the two that follow uses Never, where the links above use
                ' ToLoad.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("MarketCode", "MarketCode", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos112)

            Dim oPropertyInfos113 As ListPropertyInfo
            oPropertyInfos113 = New ListPropertyInfo
            With oPropertyInfos113
                .Name = "ListCodeInfo"
                .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "List Code Info"
                .Description = "This list property displays the list code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' List masters use the same three-part key (organization, org unit and list code)
                ' as MarketCodeInfo.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos113)

            Dim oPropertyInfos114 As ListPropertyInfo
            oPropertyInfos114 = New ListPropertyInfo
            With oPropertyInfos114
                .Name = "KeyCodeInfo"
                .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Key Code Info"
                .Description = "This list property displays the key code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Mail masters use the same three-part key, with KeyCode as the code part.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, Enumerations.ValuePropogationFlags.Never))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos114)

            Dim oAppealActivity As ListPropertyInfo
            oAppealActivity = New ListPropertyInfo
            With oAppealActivity
                .Name = "AppealActivity"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Related Appeal Activity"
                .Description = "This list property displays the appeal activity."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The appeal activity is reached through FundRaisingAppealActivityId alone, with
                ' no organization pair.
                .Relationship.Add(New RelationshipPair("FundRaisingAppealActivityId", "FundRaisingAppealActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oAppealActivity)

            Dim oProspectMovesPlanInfo As ListPropertyInfo
            oProspectMovesPlanInfo = New ListPropertyInfo
            With oProspectMovesPlanInfo
                .Name = "ProspectMovesPlanInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Related Prospect Moves Plan"
                .Description = "This list property displays the prospect moves plan."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The prospect moves plan is reached through FundRaisingProspectMovesPlanId alone.
                .Relationship.Add(New RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oProspectMovesPlanInfo)

            Dim oPropertyInfos52 As ListPropertyInfo
            oPropertyInfos52 = New ListPropertyInfo
            With oPropertyInfos52
                .Name = "ReferenceProducts"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property returns referenced products based on the Activity Id of the contact tracking record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This is a many-valued composition: every product row carrying this
                ' CustomerActivityId belongs to the activity. Here Type and
                ' TargetCollectionInterface are both the collection interface, unlike the
                ' single-record links, whose Type is the item interface.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos52)

            Dim oPropertyInfos10 As ListPropertyInfo
            oPropertyInfos10 = New ListPropertyInfo
            With oPropertyInfos10
                .Name = "MoreSubjects"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivitySubjects)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "More Subjects"
                .Description = "This list property returns more subjects and topics based on the Activity Id of the contact tracking record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivitySubjects)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Extra subjects follow the same many-valued composition pattern as
                ' ReferenceProducts, keyed on CustomerActivityId.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos10)

            Dim oPropertyInfos3 As ListPropertyInfo
            oPropertyInfos3 = New ListPropertyInfo
            With oPropertyInfos3
                .Name = "OnBehalfCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "On Behalf Customer"
                .Description = "This list property displays the on behalf customer record to which the activity belongs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The on-behalf link maps the ON_BEHALF_* column pair onto the same customer key
                ' pair as the other customer links.
                .Relationship.Add(New RelationshipPair("OnBehalfMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.Add(New RelationshipPair("OnBehalfSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assignation
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos3)

            Dim oPropertyInfos931 As ListPropertyInfo
            oPropertyInfos931 = New ListPropertyInfo
            With oPropertyInfos931
                .Name = "ActivityDocs"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityDocuments)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "The property lists all the documents attached to the activity"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityDocuments)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Attached documents follow the same many-valued composition pattern, keyed on
                ' CustomerActivityId.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.ToLoad))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos931)

            ' This and the following properties set no ColumnName, so nothing in this schema ties
            ' them to a column of CUS_ACTIVITY.
            Dim oPropertyInfoStaffUserIdActiveList As ObjectValuePropertyInfo
            oPropertyInfoStaffUserIdActiveList = New ObjectValuePropertyInfo
            With oPropertyInfoStaffUserIdActiveList
                .Name = "StaffUserIdActiveList"
                .Type = GetType(ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "StaffUserIdActiveList"
                .Description = "This transient property displays the Active Staff Users List."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfoStaffUserIdActiveList)

            Dim oPropertyInfo8501 As ObjectValuePropertyInfo
            oPropertyInfo8501 = New ObjectValuePropertyInfo
            With oPropertyInfo8501
                .Name = "ActivityCodeList"
                ' These code lists are held as ICodeList objects, not as column values.
                .Type = GetType(ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Activity Code List"
                .Description = "This transient property displays the Activity codes for customer except CONTACTTRACKING."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo8501)

            Dim oPropertyInfo8503 As ObjectValuePropertyInfo
            oPropertyInfo8503 = New ObjectValuePropertyInfo
            With oPropertyInfo8503
                ' SubsystemList is held as an ICodeList, like ActivityCodeList, and is separate
                ' from the Subsystem code property, whose choices come from AppSubsystem.
                .Name = "SubsystemList"
                .Type = GetType(ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Subsystem List"
                .Description = "This transient property displays the Subsystems for customer except MRM."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo8503)

            Dim oPropertyInfoCallTopicSubCodeDescription As StringValuePropertyInfo
            oPropertyInfoCallTopicSubCodeDescription = New StringValuePropertyInfo
            With oPropertyInfoCallTopicSubCodeDescription
                ' CallTopicSubCodeDescription is a string with no column, sitting beside the
                ' CallTopicSubcode code property. This schema sets no rule that fills it.
                .Name = "CallTopicSubCodeDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "CallTopicSubCodeDescription"
                .Description = "CallTopicSubCodeDescription displays description for existing Sub codes which are Inactive"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfoCallTopicSubCodeDescription)

            ' The count properties have no column. Nothing in this schema stores them with the
            ' record.
            Dim oPropertyInfo73 As IntegerValuePropertyInfo
            oPropertyInfo73 = New IntegerValuePropertyInfo
            With oPropertyInfo73
                ' MoreSubjectsCount, AttachmentsCount and ReferenceProductsCount sit beside the
                ' MoreSubjects, ActivityDocs and ReferenceProducts lists, but this schema defines
                ' no link from any count to its list.
                .Name = "MoreSubjectsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "More Subjects Count"
                .Description = "Returns more subjects count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo73)

            Dim oPropertyInfo104 As IntegerValuePropertyInfo
            oPropertyInfo104 = New IntegerValuePropertyInfo
            With oPropertyInfo104
                .Name = "AttachmentsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Attachments Count"
                .Description = "Returns attachments count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo104)

            Dim oPropertyInfo109 As IntegerValuePropertyInfo
            oPropertyInfo109 = New IntegerValuePropertyInfo
            With oPropertyInfo109
                .Name = "ReferenceProductsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Reference Products Count"
                .Description = "Returns reference products count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo109)

            ' The header helper is an object-valued property with no column behind it.
            Dim oPropertyInfo50 As ObjectValuePropertyInfo
            oPropertyInfo50 = New ObjectValuePropertyInfo
            With oPropertyInfo50
                .Name = "CustomerHeaderHelper"
                .Type = GetType(ICustomerHeaderHelper)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Customer Header Helper"
                .Description = "Returns object of CustomerHeaderHelper class"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo50)

            Dim oPropertyInfo44 As BooleanValuePropertyInfo
            oPropertyInfo44 = New BooleanValuePropertyInfo
            With oPropertyInfo44
                ' This flag sets no DefaultValue, unlike the three flags backed by a column, which
                ' default to False.
                .Name = "IsActivityDocumentDeleteRequired"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Is Activity Document Delete Required"
                .Description = "This transient property allows setting the Is Activity Document Delete Required flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo44)

            Dim oPropertyInfo114 As StringValuePropertyInfo
            oPropertyInfo114 = New StringValuePropertyInfo
            With oPropertyInfo114
                ' LastFirstName has an empty Description and no column, and its caption reads
                ' Constituent Name.
                .Name = "LastFirstName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Constituent Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo114)

            Dim oPropertyInfos4 As StringValuePropertyInfo
            oPropertyInfos4 = New StringValuePropertyInfo
            With oPropertyInfos4
                ' AppealActivityDescription has no column. Nothing in this schema derives it from
                ' AppealActivityCode or from the AppealActivity link.
                .Name = "AppealActivityDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appeal Activity Description"
                .Description = "This is a readonly propertyr which will return the Appeal Activity Description."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfos4)

            Dim oPropertyInfo165 As StringValuePropertyInfo
            oPropertyInfo165 = New StringValuePropertyInfo
            With oPropertyInfo165
                ' OrderNoLineNo has no column of its own, and this schema gives no rule that
                ' builds it from OrderNumber and OrderLineNumber.
                .Name = "OrderNoLineNo"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number / Line Number"
                .Description = "This transient property will retrurn Order Number / Line Number"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPropertyInfo165)

            ' Every property is added to oSchema before this one registration, so the schema is
            ' complete when it becomes visible to the collection.
            Schemas.Add(oSchema)

        End Sub

        ''' <summary>
        ''' This is Shared, so a caller can get the item properties without creating or filling a
        ''' collection.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The item type is resolved through the App interface-to-type mapping, so registering
            ' a different implementation of ICustomerActivity changes what this returns without an
            ' edit here. If the mapping returns Nothing, the GetMethod call below throws
            ' NullReferenceException.
            Dim _type As Type = App.GetAPITypeForInterface(GetType(ICustomerActivity))
            ' The search covers public static methods, including static ones declared on base
            ' types (FlattenHierarchy). If the item type exposes more than one public static
            ' method named PropertyDescriptors, GetMethod throws AmbiguousMatchException rather
            ' than choosing one.
            Dim method As System.Reflection.MethodInfo = _type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' GetMethod returns Nothing rather than throwing when no public static method of that
            ' name exists, and this branch relies on that to choose between the two paths.
            If method Is Nothing Then
                ' When the item type declares no such method, the standard component-model
                ' description of its public properties is returned instead. Both paths therefore
                ' return a PropertyDescriptorCollection.
                Return TypeDescriptor.GetProperties(_type)
            Else
                ' Invoke is called with no target and no arguments, so the method found must be
                ' static and take no parameters. A method with parameters makes Invoke throw
                ' TargetParameterCountException. A return value of any other type makes the CType
                ' throw InvalidCastException.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace
