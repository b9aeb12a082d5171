' Holds a bindable, serializable list of customer activity view rows and describes, in code, how
' each row maps onto the CUS_ACTIVITY_VW view. InitializeClass sets the list name, namespace, and
' list and item types, resolving the concrete types from their interfaces through Global.App.
' InitializeSchema then takes the schema name from the list interface set there and registers one
' schema of value columns, code lookups, related records and unmapped display fields. The typed
' members narrow the base collection's items to ICustomerActivityView. Fill(CustomerActivityId)
' narrows the shared Filter to one key before the base fill runs.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo

    ''' <summary>
    ''' A collection of CustomerActivityView objects.
    ''' </summary>
    <Serializable(),
    Description("A collection of CustomerActivityView objects."),
    Bindable(True),
    ListBindable(True)>
    Public Class CustomerActivityViewList
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerActivityViewList

#Region "Constructor Overloads"

        ''' <overloads>
        ''' Initializes a new instance of the <see cref="CustomerActivityViewList"/> class.
        ''' </overloads>
        ''' <summary>
        ''' Initializes a new instance of the <see cref="CustomerActivityViewList"/> class.
        ''' </summary>
        Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of <see cref="CustomerActivityViewList"/> with the specified security context.
        ''' </summary>
        ''' <param name="OrgID">Organization in security context</param>
        ''' <param name="OrgUnitId">Org Unit in security context</param>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' This passes the security context to the base, scoping the list to an organization
            ' and org unit.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of <see cref="CustomerActivityViewList"/> with the specified name.
        ''' </summary>
        ''' <param name="Name">Name to assign to the object.</param>
        ''' <param name="ParentObject">Parent object that is tied into this one.</param>
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' The name and parent object go straight to the base, which is how a list that belongs
            ' to another business object is created. InitializeClass replaces Name only when its
            ' Length is 0. A non-empty name that the base keeps from this call therefore survives
            ' initialization, while an empty one becomes the class name.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="CustomerActivityViewList"/> class using SerializationInfo.
        ''' </summary>
        ''' <param name="info">Serialization info to use when initializing the object.</param>
        ''' <param name="context">StreamingContext specifying the source of the stream.</param>
        Sub New(ByVal info As SerializationInfo, context As StreamingContext)
            ' This constructor is used to rebuild the list from a serialization stream. Removing
            ' it breaks deserialization of this class if the base implements ISerializable.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <inheritdoc/>
        Protected Overrides Sub InitializeClass()

            ' Name is expected to be a string here, even if empty, because Length on Nothing
            ' throws. An empty name falls back to the class name.
            If Name.Length = 0 Then
                ' The fallback is a string literal, not derived from the type, so renaming the
                ' class leaves the default list name as it was. If anything finds this list by
                ' that name, keep the literal and the class name in step by hand.
                Name = "CustomerActivityViewList"
            End If

            ' Set CustomerActivityViewList Namespace
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo

            ' Set list property defaults
            _ListInterface = GetType(API.CustomerInfo.ICustomerActivityViewList)
            ' The concrete list type is looked up from the interface at run time rather than taken
            ' from this class. _ListInterface must be assigned before this line.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

            ' Set item interface property (readonly)
            _ItemInterface = GetType(API.CustomerInfo.ICustomerActivityView)
            ' The same lookup is done for the item type. _ItemType is what the base uses for
            ' items, so it follows the runtime registration for ICustomerActivityView.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#Region "Overloaded Public Properties and Methods"

        ''' <summary>
        ''' Read only property to retrieve the ith element of the collection.
        ''' </summary>
        ''' <param name="nIndex">Index of requested element.</param>
        ''' <value>Returns the requested item</value>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivityView
            Get
                ' An out-of-range index, negative or at least Items.Count, returns Nothing rather
                ' than throwing, so callers must check the result. And evaluates both comparisons,
                ' which costs nothing here since neither has side effects.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    ' DirectCast performs no conversion, so the stored object must already
                    ' implement ICustomerActivityView. An item of some other type in Items makes
                    ' this line throw InvalidCastException instead of returning Nothing. A Nothing
                    ' result therefore means either a bad index or a stored Nothing. For example,
                    ' with three items, index 2 returns the third item cast to the interface.
                    Return DirectCast(Me.Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerActivityView)
                End If

                ' Both bounds lead here. With three items, indexes -1 and 3 each return Nothing,
                ' while 0, 1 and 2 go through the cast above. An empty list returns Nothing for
                ' every index, including 0.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' This loads the activities that carry one activity ID. The filter key passed below is the
        ''' schema property Name, CustomerActivityId, which InitializeSchema maps to the
        ''' CUS_ACTIVITY_ID column. Renaming that property requires changing this string too.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerActivityId As Long)

            ' Reset the filter
            Filter.Reset()

            ' Set the filter to the DB Column Name
            Filter.Add("CustomerActivityId", CustomerActivityId)

            ' Fill the collection
            Fill()

        End Sub

        ''' <summary>
        ''' Adds a CustomerActivityView object to the collection
        ''' </summary>
        ''' <param name="Item">CustomerActivityView item</param>
        ''' <remarks>An CustomerActivityView object</remarks>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerActivityViewList.Add
            ' The item goes through the base Add so that the collection's own bookkeeping applies.
            MyBase.Add(Item)
            ' Count - 1 is the index of the last element after the add. For example, adding to a
            ' list of 3 items returns 3.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates a new CustomerActivityView object and adds it to the collection.
        ''' </summary>
        Public Overloads Function AddNew() As API.CustomerInfo.ICustomerActivityView Implements CALNENIX.API.CustomerInfo.ICustomerActivityViewList.AddNew
            ' The base AddNew does the work, and this overload only narrows what it returns to the
            ' interface. If the base returns Nothing, DirectCast passes Nothing through. If it
            ' returns an object that does not implement ICustomerActivityView, the cast throws
            ' InvalidCastException after the base call has already completed.
            Return DirectCast(MyBase.AddNew(), API.CustomerInfo.ICustomerActivityView)
        End Function

        ''' <summary>
        ''' Creates a new CustomerActivityView object and adds it to the collection.
        ''' </summary>
        Public Overloads Function CreateNew() As API.CustomerInfo.ICustomerActivityView Implements CALNENIX.API.CustomerInfo.ICustomerActivityViewList.CreateNew
            ' Unlike AddNew above, this sets IsNewObjectFlag on the created item explicitly before
            ' returning it.
            Dim Item As IBusinessObject = BaseCreateNew()
            ' BaseCreateNew hands back the object typed as IBusinessObject, which exposes
            ' IsNewObjectFlag without a cast. If BaseCreateNew returns Nothing, this assignment
            ' throws NullReferenceException before the method can return.
            Item.IsNewObjectFlag = True
            ' The flag is set before the cast. An object that fails the DirectCast with
            ' InvalidCastException has therefore already been marked new. Callers of CreateNew get
            ' the object typed as ICustomerActivityView, the same interface that AddNew and Item
            ' return.
            Return DirectCast(Item, API.CustomerInfo.ICustomerActivityView)
        End Function

        ''' <summary>
        ''' Removes the specified CustomerActivityView object from the collection.s
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <remarks>An CustomerActivityView object</remarks>
        Public Overloads Sub Remove(ByVal Item As API.CustomerInfo.ICustomerActivityView) Implements CALNENIX.API.CustomerInfo.ICustomerActivityViewList.Remove
            ' The removal is left to the base, with the item passed as received. Because this
            ' overload is a Sub, it gives the caller no result, so nothing here reports whether
            ' the item was actually in the list.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Additional Filter "

        ''' <summary>
        ''' GetAdditionalFilter should return a string that will be added as an AND clause to the
        ''' filter statement that is used to fill the collection.  Typically, derived classes will use
        ''' this in the GetAdditionalFilter method in order to set an additional filter to make sure only the correct
        ''' subset is being pulled from the database.
        ''' </summary>
        ''' <returns>String containing an AND clause based on the current property setting, if any.</returns>
        ''' <remarks>Additional Filter are typically user for FK in child objects.  Do not call this function directly.</remarks>
        Public Overridable Overloads Function GetAdditionalFilter() As String
            ' This always throws at this level, so any call that reaches this implementation
            ' fails. A class that relies on an additional filter has to override this method.
            Throw New NotImplementedException(" GetAdditionalFilter is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region "Schema Initialization"

        ''' <summary>
        ''' Builds the single schema that maps this list onto the CUS_ACTIVITY_VW view. It records
        ''' each value column, each code lookup, each related record and each screen-only field. The
        ''' order of the List.Add calls below is the order the properties are registered in.
        ''' PropertySequenceNumber is set on four properties only: MasterCustomerId 1, SubCustomerId
        ''' 2, CustomerActivityId 3 and Subsystem 4.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is assembled in a local variable and reaches the class only through
            ' Schemas.Add at the very end. If the method throws partway, for example while reading
            ' CustomerIDLength from the runtime parameters, no partly built schema is added. Each
            ' block below builds one PropertyInfo and adds it to this same variable.
            Dim List As API.Core.ISchema = New Schema
            ' This reads _ListInterface, which InitializeClass assigns. InitializeClass must
            ' therefore have run before this method, or FullName is read from Nothing and the call
            ' throws.
            List.Name = _ListInterface.FullName
            ' The caption is plain text for one row. It is independent of TableName and of the
            ' Caption set on each property, so changing one does not change the others.
            List.ItemCaption = "Customer Activity View"
            ' Every ColumnName set below is treated as a column of this view. Renaming a view
            ' column means editing its ColumnName. It also means editing the code parameters that
            ' quote column names as values, such as CALL_TOPIC_CODE, SUBSYSTEM, ORG_ID and
            ' ORG_UNIT_ID.
            List.TableName = "CUS_ACTIVITY_VW"
            ' This setting receives the string "False", while the Boolean settings on the
            ' properties below use the True and False literals.
            List.UsePrimarySearchGroup = "False"
            ' The schema is declared as a view, so these rows come from CUS_ACTIVITY_VW, not from
            ' a table. ParentActivityRecord and ActivityInfo go to ICustomerActivities to reach
            ' the activity record itself.
            List.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Each block picks the PropertyInfo class that matches the .Type it sets: Long with
            ' LongValuePropertyInfo, Integer with IntegerValuePropertyInfo, String with
            ' StringValuePropertyInfo, DateTime with DateValuePropertyInfo, Boolean with
            ' BooleanValuePropertyInfo and Decimal with DecimalValuePropertyInfo. When a column's
            ' type changes, the class on the Dim line and the GetType argument have to change
            ' together.
            Dim CustomerActivityIdProperty As New LongValuePropertyInfo
            With CustomerActivityIdProperty
                ' Much of the code keys on this Name string. Fill passes it to Filter.Add. The
                ' Text, FollowUpActivityViews, ActivityInfo, ReferenceProducts, MoreSubjects and
                ' ActivityDocs relationships name it as their source, and ParentActivityRecord
                ' names it as its target. A rename here has to be carried into each of those
                ' strings.
                .Name = "CustomerActivityId"
                ' The column name and the property name are separate strings. Here Name
                ' CustomerActivityId reads column CUS_ACTIVITY_ID. Changing the column alters what
                ' is read without changing the name that filters and relationships use.
                .ColumnName = "CUS_ACTIVITY_ID"
                .Type = GetType(Long)
                ' PropertyType is ValueProperty on every value block, CodeProperty on every
                ' CodePropertyInfo and ListProperty on every ListPropertyInfo. The enum value set
                ' in a block has to agree with the info class that block creates.
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Activity ID"
                .Description = "This value property displays the activity ID."
                .IsValueType = True
                ' The activity ID is required, and MinValue 0 is its lower bound. By range, the
                ' lowest valid activity ID is therefore 0, and no negative ID lies inside it.
                .IsRequired = True
                ' CustomerActivityId is the only property with a KeyPosition, so this view has a
                ' single-column key. Fill(CustomerActivityId) filters on this column.
                .KeyPosition = 1
                .PropertySequenceNumber = 3
                ' For example, 999999999999 is the largest ID inside the range. The next number,
                ' 1000000000000, lies outside it, and so does -1 at the other end.
                .MinValue = 0
                ' 999999999999 has twelve digits and fits a Long but not an Integer. The same
                ' bound is used on every Long NUMERIC_ID column in this schema.
                .MaxValue = 999999999999
                ' AccessModifier is Public on every property in this schema, whether value, code
                ' or list property.
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' NUMERIC_ID is shared by CustomerActivityId, ParentActivityId, CommitteeMemberId,
                ' AbstractSubmissionId, FundRaisingProspectMovesPlanId,
                ' FundRaisingAppealActivityId and ActivityMessageId. All but ActivityMessageId are
                ' Long with the 0 to 999999999999 range. The TypeRef alone therefore does not fix
                ' a property's .NET type.
                .TypeRef = "NUMERIC_ID"
                ' Advanced search is opted into property by property. Where the line is missing,
                ' as for OrganizationId, OrganizationUnitId or ActivityText, the setting stays at
                ' whatever the PropertyInfo class starts with.
                .IsAvailableforAdvancedSearch = True
            End With
            ' List.Add comes after the With block closes, so each property reaches the schema
            ' fully configured. The same With-then-Add order is kept in every block below.
            List.Add(CustomerActivityIdProperty)

            Dim OrganizationIdProperty As New StringValuePropertyInfo
            With OrganizationIdProperty
                ' OrganizationId appears by this Name as a source key in LetterInfo,
                ' MarketCodeInfo, ListCodeInfo and KeyCodeInfo. StaffUserId, Campaign, Fund and
                ' Appeal reach the same value through its column name ORG_ID instead. Renaming the
                ' Name or the column therefore touches different sets of lookups.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' OrganizationId and OrganizationUnitId are limited to 8 characters and
                ' upper-cased. Several lookups and relationships below key on these two values.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Both organization properties use TypeRef ORG, MaxLength 8 and the UpperCase
                ' rule. For example, a nine-character organization ID exceeds the limit, and a
                ' lower-case one falls under the UpperCase capitalization rule.
                .TypeRef = "ORG"
            End With
            List.Add(OrganizationIdProperty)

            Dim OrganizationUnitIdProperty As New StringValuePropertyInfo
            With OrganizationUnitIdProperty
                .Name = "OrganizationUnitId"
                ' ORG_UNIT_ID is quoted as a parameter value by the StaffUserId, Campaign, Fund
                ' and Appeal lookups, so changing this column name means changing those four
                ' places too. The Name OrganizationUnitId is used instead by LetterInfo and the
                ' three marketing relationships.
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            List.Add(OrganizationUnitIdProperty)

            Dim MasterCustomerIdProperty As New StringValuePropertyInfo
            With MasterCustomerIdProperty
                ' MasterCustomerId and SubCustomerId are together the source keys of the Customer
                ' and Communications relationships. Neither is marked required here, unlike the
                ' activity ID and the two organization keys.
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .PropertySequenceNumber = 1
                ' The length is read from the runtime parameters at the moment this schema is
                ' built, not fixed in code. Every CUSTOMER_ID column here uses the same source, so
                ' their widths stay equal.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                ' Customer IDs are left-padded with "0" and have an empty prefix. OrderNumber
                ' below uses the same padding but with the prefix "1".
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Seven properties carry TypeRef CUSTOMER_ID: MasterCustomerId,
                ' ReferenceMasterCustomer, ProspectId, EmployerMasterCustomer,
                ' BillMasterCustomerId, RepresentingMasterCustomer and OnBehalfMasterCustomer.
                ' Each repeats the same length, upper-case and padding settings. A change made to
                ' one block and not the others leaves the seven customer ID columns formatted
                ' differently.
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(MasterCustomerIdProperty)

            Dim SubCustomerIdProperty As New IntegerValuePropertyInfo
            With SubCustomerIdProperty
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                ' The sub ID is an Integer while the master ID is a String. In every relationship
                ' below, the pair appears as two separate RelationshipPair entries, never as one
                ' combined key.
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                .PropertySequenceNumber = 2
                .MinValue = 0
                ' With 0 to 999, the sub ID has 1000 possible values, and 1000 and -1 fall outside
                ' the range.
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' SUB_SEQUENCE is shared by SubCustomerId, OrderLineNumber and every other sub
                ' customer ID, yet their ranges differ: 0 to 999, -999 to 999, and 0 to 9999. The
                ' range comes from each block's MinValue and MaxValue, not from this TypeRef.
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(SubCustomerIdProperty)

            Dim OrderNumberProperty As New StringValuePropertyInfo
            With OrderNumberProperty
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                ' MaxLength is the literal 10 here, unlike the customer IDs, whose length is read
                ' from the runtime parameters. OrderNumber also sets no Capitalization, so this
                ' schema does not force its letters to upper case.
                .MaxLength = 10
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' The order number has a fixed width of 10 with left zero padding and the prefix
                ' "1". Changing MaxLength or the prefix changes how existing order numbers are
                ' formatted.
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORDER_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(OrderNumberProperty)

            Dim OrderLineNumberProperty As New IntegerValuePropertyInfo
            With OrderLineNumberProperty
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                ' OrderLineNumber, ReferenceSubCustomer and EmployerSubCustomer accept -999 to
                ' 999. SubCustomerId, BillSubCustomerId and RepresentingSubCustomer accept only 0
                ' to 999.
                .MinValue = -999
                ' For example, -999, 0 and 999 are all within range, giving 1999 allowed values in
                ' total, while 1000 and -1000 fall outside.
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(OrderLineNumberProperty)

            Dim ActivityDateProperty As New DateValuePropertyInfo
            With ActivityDateProperty
                .Name = "ActivityDate"
                .ColumnName = "ACTIVITY_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Date"
                .Description = "This value property displays the date and time."
                .IsValueType = True
                ' ActivityDate is the only date marked required. FollowupDate, FollowupActionDate,
                ' AddedOn, ChangedOn, the two committee term dates and ResolvedDate all leave
                ' IsRequired unset, and none of the date properties sets a default or a range.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The date TypeRef is the lower-case string datetime on every date property, while
                ' other TypeRefs mix cases, such as varchar(max) and VARCHAR(36). The strings are
                ' used exactly as written, so match the existing spelling when adding a column.
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ActivityDateProperty)

            Dim ActivityTextProperty As New StringValuePropertyInfo
            With ActivityTextProperty
                .Name = "ActivityText"
                .ColumnName = "ACTIVITY_TEXT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Activity Text"
                .Description = "This value property displays the activity text."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' No MaxLength is set, which goes with the varchar(max) TypeRef, and Resolution is
                ' declared the same way. Activity text is also reachable through the Text
                ' relationship to ICustomerActivityTextList, a separate record keyed on the
                ' activity ID.
                .TypeRef = "varchar(max)"
            End With
            List.Add(ActivityTextProperty)

            Dim AddressLabelProperty As New StringValuePropertyInfo
            With AddressLabelProperty
                .Name = "AddressLabel"
                .ColumnName = "ADDRESS_LABEL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Address Label"
                .Description = "This value property displays the address label."
                .IsValueType = True
                ' 800 is the second-largest literal MaxLength after Comments at 2000. For example,
                ' an 801-character label exceeds it.
                .MaxLength = 800
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            List.Add(AddressLabelProperty)

            Dim PersonContactedProperty As New StringValuePropertyInfo
            With PersonContactedProperty
                .Name = "PersonContacted"
                .ColumnName = "PERSON_CONTACTED"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Person Contacted"
                .Description = "This value property displays the name of the person contacted."
                .IsValueType = True
                ' The 80-character limit and FULL_NAME TypeRef are shared with LastFirstName and
                ' LabelName, so a change to the name width should be weighed against all three.
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(PersonContactedProperty)

            Dim ResolvedFlagProperty As New BooleanValuePropertyInfo
            With ResolvedFlagProperty
                .Name = "ResolvedFlag"
                .ColumnName = "RESOLVED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolved"
                .Description = "This value property allows you to set the Resolved flag."
                .IsValueType = True
                ' ResolvedFlag defaults to False, so a new activity starts unresolved until it is
                ' set.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Six Boolean properties use TypeRef YES_NO: ResolvedFlag, DetailDisplayFlag,
                ' PrivateContactFlag, ParentActivityFlag, ContactTrackingFlag and AnonymousFlag.
                ' Each sets DefaultValue False, so a new row starts with every one of these flags
                ' off.
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ResolvedFlagProperty)

            Dim ReferenceMasterCustomerProperty As New StringValuePropertyInfo
            With ReferenceMasterCustomerProperty
                .Name = "ReferenceMasterCustomer"
                .ColumnName = "REFERENCE_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Referenced Customer ID"
                .Description = "This value property displays the Referenced Customer ID."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Unlike MasterCustomerId and ProspectId, this customer ID is not opted into
                ' advanced search. The same holds for the employer, bill-to, representing and
                ' on-behalf customer IDs.
                .TypeRef = "CUSTOMER_ID"
            End With
            List.Add(ReferenceMasterCustomerProperty)

            Dim ReferenceSubCustomerProperty As New IntegerValuePropertyInfo
            With ReferenceSubCustomerProperty
                .Name = "ReferenceSubCustomer"
                .ColumnName = "REFERENCE_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                ' A default of 0 lies inside the -999 to 999 range. A new row therefore carries
                ' sub ID 0 into the ReferenceCustomer and PersonContactedCustomer lookups until
                ' another value is set.
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            List.Add(ReferenceSubCustomerProperty)

            Dim FollowupDateProperty As New DateValuePropertyInfo
            With FollowupDateProperty
                .Name = "FollowupDate"
                .ColumnName = "FOLLOWUP_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Follow-up"
                .Description = "This value property displays the follow-up date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                ' FollowupDate and FollowupActionDate are independent values. This schema declares
                ' no ordering rule between them, or between either of them and ActivityDate.
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(FollowupDateProperty)

            Dim FollowupActionDateProperty As New DateValuePropertyInfo
            With FollowupActionDateProperty
                .Name = "FollowupActionDate"
                .ColumnName = "FOLLOWUP_ACTION_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Follow-up Action"
                .Description = "This value property displays any follow-up actions."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(FollowupActionDateProperty)

            Dim ParentActivityIdProperty As New LongValuePropertyInfo
            With ParentActivityIdProperty
                .Name = "ParentActivityId"
                .ColumnName = "PARENT_ACTIVITY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Parent Activity ID"
                .Description = "This value property displays the Parent Activity ID."
                .IsValueType = True
                ' ParentActivityId defaults to 0, and 0 is also its minimum. An activity without a
                ' parent therefore carries 0 in this key.
                .DefaultValue = 0
                .MinValue = 0
                ' The bounds match CustomerActivityId exactly. ParentActivityId is compared with
                ' that key in both directions, by FollowUpActivityViews and by
                ' ParentActivityRecord. Keeping the two ranges equal lets any valid activity ID
                ' also serve as a parent ID.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(ParentActivityIdProperty)

            Dim CommentsProperty As New StringValuePropertyInfo
            With CommentsProperty
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments associated with this record."
                .IsValueType = True
                ' Comments has the largest literal limit in the schema, 2000 characters, with
                ' TypeRef COMMENTS_LONG. By comparison, EmailHeader uses COMMENTS_MEDIUM with 80.
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(CommentsProperty)

            Dim MarketCodeProperty As New StringValuePropertyInfo
            With MarketCodeProperty
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Market Code"
                .Description = "This code property displays the Market code."
                .IsValueType = True
                ' MarketCode, ListCode and KeyCode are the third keys of MarketCodeInfo,
                ' ListCodeInfo and KeyCodeInfo. MarketCode and ListCode stop at 24 characters,
                ' KeyCode sets no limit, and none of the three is upper-cased here.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(MarketCodeProperty)

            Dim ListCodeProperty As New StringValuePropertyInfo
            With ListCodeProperty
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "List Code"
                .Description = "This code property displays the List code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ListCodeProperty)

            Dim ProspectIdProperty As New StringValuePropertyInfo
            With ProspectIdProperty
                .Name = "ProspectId"
                .ColumnName = "PROSPECT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Prospect ID"
                .Description = "This value property displays the prospect ID."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' ProspectId uses the customer ID layout, but no relationship in this schema
                ' resolves it to a customer record. The reference, employer and on-behalf IDs, by
                ' contrast, each have one.
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ProspectIdProperty)

            Dim DetailDisplayFlagProperty As New BooleanValuePropertyInfo
            With DetailDisplayFlagProperty
                .Name = "DetailDisplayFlag"
                .ColumnName = "DETAIL_DISPLAY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Display Detail"
                .Description = "This value property displays the display detail."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            List.Add(DetailDisplayFlagProperty)

            Dim AddedByProperty As New StringValuePropertyInfo
            With AddedByProperty
                .Name = "AddedBy"
                ' The audit columns are named ADDOPER, ADDDATE, MODOPER and MODDATE, unlike their
                ' property names AddedBy, AddedOn, ChangedBy and ChangedOn. Searching the code for
                ' one form will not find the other.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                ' AddedBy is required and ChangedBy is not. Both are limited to 20 upper-case
                ' characters with TypeRef USER_ID, and neither timestamp, AddedOn nor ChangedOn,
                ' is required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            List.Add(AddedByProperty)

            Dim AddedOnProperty As New DateValuePropertyInfo
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date that this record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            List.Add(AddedOnProperty)

            Dim ChangedByProperty As New StringValuePropertyInfo
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            List.Add(ChangedByProperty)

            Dim ChangedOnProperty As New DateValuePropertyInfo
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date that the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            List.Add(ChangedOnProperty)

            Dim ConcurrencyIdProperty As New LongValuePropertyInfo
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the ID of the selected currency."
                .IsValueType = True
                ' ConcurrencyId defaults to 0 and shares the 0 to 999999999999 range of the Long
                ' IDs. Its TypeRef is CONCURRENCY_ID rather than NUMERIC_ID, and it is not marked
                ' required or read-only in this schema.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            List.Add(ConcurrencyIdProperty)

            Dim EmployerMasterCustomerProperty As New StringValuePropertyInfo
            With EmployerMasterCustomerProperty
                .Name = "EmployerMasterCustomer"
                .ColumnName = "EMPLOYER_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Employer ID"
                .Description = "This value property displays the employer ID."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            ' EmployerMasterCustomer and EmployerSubCustomer are the source pair of the Employer
            ' relationship. For example, a row with employer sub ID -5 sends -5 as the
            ' SubCustomerId to match, since this schema allows values down to -999.
            List.Add(EmployerMasterCustomerProperty)

            Dim EmployerSubCustomerProperty As New IntegerValuePropertyInfo
            With EmployerSubCustomerProperty
                .Name = "EmployerSubCustomer"
                .ColumnName = "EMPLOYER_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True
                ' EmployerSubCustomer, ReferenceSubCustomer and BillSubCustomerId default to 0.
                ' SubCustomerId, RepresentingSubCustomer and OnBehalfSubCustomer set no default.
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            List.Add(EmployerSubCustomerProperty)

            Dim BillMasterCustomerIdProperty As New StringValuePropertyInfo
            With BillMasterCustomerIdProperty
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Bill-To ID"
                .Description = "This value property displays the Bill-To ID."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            ' No relationship in this schema uses BillMasterCustomerId or BillSubCustomerId, nor
            ' the representing pair further down. These are stored values only, in the same
            ' customer ID format as the others.
            List.Add(BillMasterCustomerIdProperty)

            Dim BillSubCustomerIdProperty As New IntegerValuePropertyInfo
            With BillSubCustomerIdProperty
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the Sub ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            List.Add(BillSubCustomerIdProperty)

            Dim ParentProductProperty As New StringValuePropertyInfo
            With ParentProductProperty
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Both product columns share TypeRef PRODUCT_CODE and a 24-character limit, and
                ' neither is upper-cased. They are stored values only; no relationship here looks
                ' a product up by them.
                .TypeRef = "PRODUCT_CODE"
            End With
            List.Add(ParentProductProperty)

            Dim ProductCodeProperty As New StringValuePropertyInfo
            With ProductCodeProperty
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            List.Add(ProductCodeProperty)

            Dim BaseTotalAmountProperty As New DecimalValuePropertyInfo
            With BaseTotalAmountProperty
                .Name = "BaseTotalAmount"
                .ColumnName = "BASE_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Total Amount"
                .Description = "This value property displays the total amount due."
                .IsValueType = True
                ' The bounds allow 13 digits before the decimal point and 2 after, 15 digits in
                ' all. The extremes are -9999999999999.99 and 9999999999999.99.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' No DefaultValue is set for the amount, unlike OrderQuantity, which defaults to
                ' 0. A new row's amount is therefore whatever DecimalValuePropertyInfo starts
                ' with.
                .TypeRef = "AMOUNT"
            End With
            List.Add(BaseTotalAmountProperty)

            Dim PrivateContactFlagProperty As New BooleanValuePropertyInfo
            With PrivateContactFlagProperty
                .Name = "PrivateContactFlag"
                .ColumnName = "PRIVATE_CONTACT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Mark Private"
                .Description = "This value property allows you to set the PrivateContact flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(PrivateContactFlagProperty)

            Dim OrderQuantityProperty As New LongValuePropertyInfo
            With OrderQuantityProperty
                .Name = "OrderQuantity"
                .ColumnName = "ORDER_QTY"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Quantity"
                .Description = "This value property displays the order quantity."
                .IsValueType = True
                .DefaultValue = 0
                ' The range of plus or minus 9999999999 has ten digits, which exceeds Integer
                ' (2147483647). That is why this quantity is a Long property.
                .MinValue = -9999999999
                .MaxValue = 9999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            List.Add(OrderQuantityProperty)

            Dim LetterIdProperty As New StringValuePropertyInfo
            With LetterIdProperty
                .Name = "LetterId"
                .ColumnName = "LETTER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Standard Letter ID"
                .Description = "This value property displays the standard letter ID."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' CODE_CODE is used only by LetterId. The value is upper-cased and, with
                ' OrganizationId and OrganizationUnitId, forms the key of the LetterInfo
                ' relationship.
                .TypeRef = "CODE_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(LetterIdProperty)

            Dim KeyCodeProperty As New StringValuePropertyInfo
            With KeyCodeProperty
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Key Code"
                .Description = "This code property displays the Key code."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(KeyCodeProperty)

            Dim CommitteeMemberIdProperty As New LongValuePropertyInfo
            With CommitteeMemberIdProperty
                .Name = "CommitteeMemberId"
                .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Member"
                .Description = "This value property displays the ID of the committee member."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' CommitteeMemberId, the two term dates and the position codes are plain values
                ' here, and no relationship loads a committee member or term. The schema also
                ' declares no rule that the term end follows the term begin.
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(CommitteeMemberIdProperty)

            Dim CommitteeTermBeginDateProperty As New DateValuePropertyInfo
            With CommitteeTermBeginDateProperty
                .Name = "CommitteeTermBeginDate"
                .ColumnName = "COMMITTEE_TERM_BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Term Begin"
                .Description = "This value property displays the start date of the committee membership term."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            List.Add(CommitteeTermBeginDateProperty)

            Dim CommitteeTermEndDateProperty As New DateValuePropertyInfo
            With CommitteeTermEndDateProperty
                .Name = "CommitteeTermEndDate"
                .ColumnName = "COMMITTEE_TERM_END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Term End"
                .Description = "This value property displays the end date of the committee membership term."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            List.Add(CommitteeTermEndDateProperty)

            Dim RepresentingMasterCustomerProperty As New StringValuePropertyInfo
            With RepresentingMasterCustomerProperty
                .Name = "RepresentingMasterCustomer"
                .ColumnName = "REPRESENTING_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Representing"
                .Description = "This value property displays the MasterCustomer representation."
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            List.Add(RepresentingMasterCustomerProperty)

            Dim RepresentingSubCustomerProperty As New IntegerValuePropertyInfo
            With RepresentingSubCustomerProperty
                .Name = "RepresentingSubCustomer"
                .ColumnName = "REPRESENTING_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the SubCustomer representation."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            List.Add(RepresentingSubCustomerProperty)

            Dim ResolvedDateProperty As New DateValuePropertyInfo
            With ResolvedDateProperty
                .Name = "ResolvedDate"
                .ColumnName = "RESOLVED_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolved Date"
                .Description = "This value property displays the date an issue was resolved."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            List.Add(ResolvedDateProperty)

            ' This is held as Integer, unlike the Long NUMERIC_ID columns, and has no MinValue or
            ' MaxValue of its own. Its range is bounded only by the Integer type, at most
            ' 2147483647.
            Dim ActivityMessageIdProperty As New IntegerValuePropertyInfo
            With ActivityMessageIdProperty
                .Name = "ActivityMessageId"
                .ColumnName = "CUS_ACTIVITY_MSG_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Activity Message Id"
                .Description = "This value property displays ths activity message ID."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(ActivityMessageIdProperty)

            Dim PlanIdProperty As New StringValuePropertyInfo
            With PlanIdProperty
                .Name = "PlanId"
                .ColumnName = "PLAN_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Plan Id"
                .Description = "This value property displays the value of PlanId"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' PlanId is a 24-character string with no relationship. It is separate from the
                ' Long FundRaisingProspectMovesPlanId, which ProspectMovesPlanInfo uses as its
                ' key.
                .TypeRef = "varchar"
            End With
            List.Add(PlanIdProperty)

            Dim AbstractSubmissionIdProperty As New LongValuePropertyInfo
            With AbstractSubmissionIdProperty
                .Name = "AbstractSubmissionId"
                .ColumnName = "ABS_SUBMISSION_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Abstract Submission Id"
                .Description = "This value property displays the Abstract Submission Id."
                .IsValueType = True
                ' AbstractSubmissionId is read-only on both insert and update, so it is never
                ' written back through this view. OnDemand means it is loaded only when it is
                ' asked for, not with the main fill.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(AbstractSubmissionIdProperty)

            Dim NTSSentMessageUniqueIDProperty As New StringValuePropertyInfo
            With NTSSentMessageUniqueIDProperty
                .Name = "NTSSentMessageUniqueID"
                .ColumnName = "NTS_SENT_MESSAGE_UNIQUE_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Notification Sent Message Unique ID"
                .Description = "This value property displays the notification sent message unique Id."
                .IsValueType = True
                ' NTSSentMessageUniqueID loads at Low priority. It is also the key for
                ' NotificationSentMessage, so that relationship needs this value loaded before it
                ' can resolve.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            List.Add(NTSSentMessageUniqueIDProperty)

            Dim OutlookActivityIdProperty As New StringValuePropertyInfo
            With OutlookActivityIdProperty
                .Name = "OutlookActivityId"
                .ColumnName = "OUTLOOK_ACTIVITY_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Outlook Activity Id"
                .Description = "This value property displays the Outlook typed activity Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The TypeRef names a 36-character type, but no MaxLength is declared, so this
                ' schema sets no length limit on either Outlook ID. OutlookConversationId is
                ' declared the same way.
                .TypeRef = "VARCHAR(36)"
            End With
            List.Add(OutlookActivityIdProperty)

            Dim OutlookConversationIdProperty As New StringValuePropertyInfo
            With OutlookConversationIdProperty
                .Name = "OutlookConversationId"
                .ColumnName = "OUTLOOK_CONVERSATION_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Outlook Conversation Id"
                .Description = "This value property displays the Outlook typed conversation Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "VARCHAR(36)"
            End With
            List.Add(OutlookConversationIdProperty)

            Dim FundRaisingProspectMovesPlanIdProperty As New LongValuePropertyInfo
            With FundRaisingProspectMovesPlanIdProperty
                .Name = "FundRaisingProspectMovesPlanId"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Prospect Moves Plan Id"
                .Description = "Fund Raising Prospect Moves Plan Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(FundRaisingProspectMovesPlanIdProperty)

            Dim FundRaisingProspectMovesPlanTaskNameProperty As New StringValuePropertyInfo
            With FundRaisingProspectMovesPlanTaskNameProperty
                .Name = "FundRaisingProspectMovesPlanTaskName"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_TASK_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Task Name"
                .Description = "Fund Raising Prospect Moves Plan Task Name"
                .IsValueType = True
                ' The task name is a 24-character string alongside the Long plan ID. Only the ID
                ' takes part in the ProspectMovesPlanInfo relationship.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            List.Add(FundRaisingProspectMovesPlanTaskNameProperty)

            Dim FundRaisingAppealActivityIdProperty As New LongValuePropertyInfo
            With FundRaisingAppealActivityIdProperty
                .Name = "FundRaisingAppealActivityId"
                .ColumnName = "FND_APPEAL_ACTIVITY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Appeal Activity ID"
                .Description = "This value property displays the appeal activity ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' This ID is the only key of the AppealActivity relationship. AppealActivityCode
                ' further down is a code lookup with fixed FND values and does not use it.
                .TypeRef = "NUMERIC_ID"
            End With
            List.Add(FundRaisingAppealActivityIdProperty)

            Dim ResolutionProperty As New StringValuePropertyInfo
            With ResolutionProperty
                .Name = "Resolution"
                .ColumnName = "RESOLUTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolution"
                .Description = "This value property displays the resolution."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar(max)"
            End With
            ' Resolution holds varchar(max) text like ActivityText. ResolutionImageIcon and
            ' ResolvedText further down are separate unmapped strings, and this schema does not
            ' compute them from this column.
            List.Add(ResolutionProperty)

            Dim OnBehalfMasterCustomerProperty As New StringValuePropertyInfo
            With OnBehalfMasterCustomerProperty
                .Name = "OnBehalfMasterCustomer"
                .ColumnName = "ON_BEHALF_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "On Behalf Master Customer"
                .Description = "This value property dislays the On Behalf Master Customer ID"
                .IsValueType = True
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            List.Add(OnBehalfMasterCustomerProperty)

            Dim OnBehalfSubCustomerProperty As New IntegerValuePropertyInfo
            With OnBehalfSubCustomerProperty
                .Name = "OnBehalfSubCustomer"
                .ColumnName = "ON_BEHALF_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "On Behalf Sub ID"
                .Description = "This value property dislays the On Behalf Sub Customer ID"
                .IsValueType = True
                .MinValue = 0
                ' OnBehalfSubCustomer allows up to 9999, while every other sub customer ID here
                ' stops at 999.
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            List.Add(OnBehalfSubCustomerProperty)

            Dim LastFirstNameProperty As New StringValuePropertyInfo
            With LastFirstNameProperty
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Last First Name"
                .Description = "This value property displays the last first name of constituent."
                .IsValueType = True
                ' LastFirstName, LabelName, SearchName, EmailHeader and EmailFileName are all
                ' OnDemand. A fill does not bring them back until they are first read.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(LastFirstNameProperty)

            Dim LabelNameProperty As New StringValuePropertyInfo
            With LabelNameProperty
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                ' The caption and description are identical to LastFirstName. Only Name and
                ' ColumnName tell the two properties apart.
                .Caption = "Last First Name"
                .Description = "This value property displays the last first name of constituent."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(LabelNameProperty)

            Dim SearchNameProperty As New StringValuePropertyInfo
            With SearchNameProperty
                .Name = "SearchName"
                .ColumnName = "SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Search Name"
                .Description = "This value property displays the search name of constituent."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(SearchNameProperty)

            Dim ChildCountProperty As New IntegerValuePropertyInfo
            With ChildCountProperty
                .Name = "ChildCount"
                .ColumnName = "CHILD_COUNT"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Follow-Up Count"
                .Description = "Follow-up activity count"
                .IsValueType = True
                ' ChildCount is required, and its default of 0 is what satisfies that requirement
                ' on a new row.
                .IsRequired = True
                ' ChildCount is required and defaults to 0, so a row with no follow-ups still
                ' carries a value. The maximum of 999999999 fits an Integer.
                .DefaultValue = 0
                .MinValue = 0
                ' For example, a count of 1000000000 lies above this maximum, and any negative
                ' count lies below MinValue 0. The schema stores ChildCount from the view and does
                ' not compute it from FollowUpActivityViews.
                .MaxValue = 999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "int"
            End With
            List.Add(ChildCountProperty)

            Dim EmailHeaderProperty As New StringValuePropertyInfo
            With EmailHeaderProperty
                .Name = "EmailHeader"
                .ColumnName = "EMAIL_HEADER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Email Header"
                .Description = "This value property displays the email header sent to constituent."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(EmailHeaderProperty)

            Dim EmailFileNameProperty As New StringValuePropertyInfo
            With EmailFileNameProperty
                .Name = "EmailFileName"
                .ColumnName = "EMAIL_FILE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Email File"
                .Description = "This value property displays the saved email file name."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.OnDemand
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(EmailFileNameProperty)

            Dim ParentActivityFlagProperty As New BooleanValuePropertyInfo
            With ParentActivityFlagProperty
                .Name = "ParentActivityFlag"
                .ColumnName = "PARENT_ACTIVITY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Parent Activity"
                .Description = "This value property will return whether this is a parent activity or not."
                .IsValueType = True
                ' This flag is read from PARENT_ACTIVITY_FLAG like any other stored value. The
                ' schema does not derive it from ParentActivityId, ChildCount or
                ' FollowUpActivityViews.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ParentActivityFlagProperty)

            Dim ContactTrackingFlagProperty As New BooleanValuePropertyInfo
            With ContactTrackingFlagProperty
                .Name = "ContactTrackingFlag"
                .ColumnName = "CONTACT_TRACKING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Contact Tracking"
                .Description = "This value property will return whether this is a contact tracking record or not."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                ' ContactTrackingFlag is a stored flag. Text, ReferenceProducts and MoreSubjects
                ' describe themselves in terms of the contact tracking record, yet none of their
                ' keys uses this flag.
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(ContactTrackingFlagProperty)

            Dim AnonymousFlagProperty As New BooleanValuePropertyInfo
            With AnonymousFlagProperty
                .Name = "AnonymousFlag"
                .ColumnName = "ANONYMOUS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Anonymous"
                .Description = "This value property will return whether this is an anonymous activity or not."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            List.Add(AnonymousFlagProperty)

            Dim MKT800EmailMessageCodeProperty As New StringValuePropertyInfo
            With MKT800EmailMessageCodeProperty
                .Name = "MKT800EmailMessageCode"
                .ColumnName = "MKT800_EMAIL_MESSAGE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "MKT800EmailMessageCode"
                .Description = "This column stores the e-mail message code used for MKT800"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' MKT800EmailMessageCode is upper-cased and limited to 24 characters like
                ' LetterId. It is a plain string value, though, not a code lookup, so no list of
                ' valid codes is attached to it here.
                .TypeRef = "varchar"
            End With
            List.Add(MKT800EmailMessageCodeProperty)

            Dim CallTypeCodeProperty As New CodePropertyInfo
            With CallTypeCodeProperty
                .Name = "CallTypeCode"
                .ColumnName = "CALL_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' A code property takes its .Type from the lookup class, here AppCode, instead of
                ' the stored column's .NET type. The lookups below use AppSubcode, SecUser,
                ' AppSubsystem, CampaignList, FundList and AppealList in the same way.
                .Type = GetType(AppCode)
                .Caption = "Call Type"
                .Description = "This code property displays the Call Type code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Fixed subsystem and type pairs select the code table. Only parameters flagged
                ' True vary with the row.
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TYPE", False))
            End With
            List.Add(CallTypeCodeProperty)

            Dim CallTopicCodeProperty As New CodePropertyInfo
            With CallTopicCodeProperty
                .Name = "CallTopicCode"
                .ColumnName = "CALL_TOPIC_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Topic"
                .Description = "This code property displays the Call Topic code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                ' CallTopicCode uses the same MRM and CALL_TOPIC pair that CallTopicSubcode
                ' repeats below, so the subcode lookup stays within the topic's code table. Change
                ' the two together.
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
            End With
            List.Add(CallTopicCodeProperty)

            Dim CallTopicSubcodeProperty As New CodePropertyInfo
            With CallTopicSubcodeProperty
                .Name = "CallTopicSubcode"
                .ColumnName = "CALL_TOPIC_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' AppSubcode is the type of all three two-level lookups: CallTopicSubcode,
                ' ActivitySubcode and CommitteePositionSubCode. Each of them adds a third Code
                ' parameter pointing at the column of its parent code.
                .Type = GetType(AppSubcode)
                .Caption = "Subject"
                .Description = "This code property displays the Call Topic subcode."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
                ' The third argument is True here, and the value CALL_TOPIC_CODE is the ColumnName
                ' of CallTopicCode above. In this schema True only ever accompanies a value that
                ' is also a column name of this view, while False accompanies fixed codes such as
                ' MRM. The subject lookup therefore depends on the topic held in the same row.
                ' Renaming the CALL_TOPIC_CODE column means changing it here as well.
                .Parameters.Add(New CodeParameter("Code", "CALL_TOPIC_CODE", True))
            End With
            List.Add(CallTopicSubcodeProperty)

            Dim CustomerClassCodeProperty As New CodePropertyInfo
            With CustomerClassCodeProperty
                .Name = "CustomerClassCode"
                .ColumnName = "CUSTOMER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Customer Class"
                .Description = "This code property displays the Customer Class code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The Type parameter is added before Subsystem here, the reverse of the CallType
                ' and Activity lookups. The two parameters are named, not positional.
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            List.Add(CustomerClassCodeProperty)

            Dim CustomerStatusCodeProperty As New CodePropertyInfo
            With CustomerStatusCodeProperty
                .Name = "CustomerStatusCode"
                .ColumnName = "CUSTOMER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Customer Status"
                .Description = "This code property displays the Customer Status code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' CustomerStatusCode and CustomerClassCode share the CUS subsystem and differ only
                ' in Type, CUSTOMER_STATUS against CUSTOMER_CLASS. Neither has a subcode lookup
                ' here.
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            List.Add(CustomerStatusCodeProperty)

            Dim RateStructureProperty As New CodePropertyInfo
            With RateStructureProperty
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Rate Structure."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
                ' RateStructure and RateCode read their subsystem from the SUBSYSTEM column of the
                ' same row, while their type is fixed. A change to Subsystem changes which rate
                ' codes are valid.
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            List.Add(RateStructureProperty)

            Dim RateCodeProperty As New CodePropertyInfo
            With RateCodeProperty
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Rate Code"
                .Description = "This code property displays the Rate Code."
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' RateCode and RateStructure differ only in the fixed Type value, RATE against
                ' RATE_STRUCTURE. Neither is marked for advanced search, unlike most other code
                ' lookups in this schema.
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            List.Add(RateCodeProperty)

            Dim ActivityCodeProperty As New CodePropertyInfo
            With ActivityCodeProperty
                .Name = "ActivityCode"
                .ColumnName = "activity_code"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Activity"
                .Description = "This code property displays the Activity code."
                ' ActivityCode and Subsystem are the only code properties marked required. Every
                ' other lookup, ActivitySubcode included, may be left empty as far as this schema
                ' states.
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                ' ActivityCode uses the fixed CUS and ACTIVITY pair. ActivitySubcode below repeats
                ' that pair and adds a third Code parameter bound to the row.
                .Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
            End With
            List.Add(ActivityCodeProperty)

            Dim ActivitySubcodeProperty As New CodePropertyInfo
            With ActivitySubcodeProperty
                .Name = "ActivitySubcode"
                .ColumnName = "activity_subcode"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Activity"
                .Description = "This code property displays the Activity subcode."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
                ' ACTIVITY_CODE is written in upper case here, but the ColumnName of ActivityCode
                ' is the lower case activity_code. The two agree only in spelling, so a rename of
                ' that column has to be made in both places.
                .Parameters.Add(New CodeParameter("Code", "ACTIVITY_CODE", True))
            End With
            List.Add(ActivitySubcodeProperty)

            Dim CommitteePositionCodeProperty As New CodePropertyInfo
            With CommitteePositionCodeProperty
                .Name = "CommitteePositionCode"
                .ColumnName = "COMMITTEE_POSITION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Committee Position"
                .Description = "This code property displays the Committee Position code."
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The parameter names here are written in upper case, SUBSYSTEM and TYPE. The
                ' subcode lookup below uses Subsystem and Type for the same values.
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "COM", False))
                .Parameters.Add(New CodeParameter("TYPE", "POSITION", False))
            End With
            List.Add(CommitteePositionCodeProperty)

            Dim CommitteePositionSubCodeProperty As New CodePropertyInfo
            With CommitteePositionSubCodeProperty
                .Name = "CommitteePositionSubCode"
                .ColumnName = "COMMITTEE_POSITION_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Position"
                .Description = "This code property displays the Committee Position subcode."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))
                .Parameters.Add(New CodeParameter("Type", "POSITION", False))
                ' The Code value names COMMITTEE_POSITION_CODE, the ColumnName of
                ' CommitteePositionCode. The sub-positions offered therefore follow the position
                ' held in the same row.
                .Parameters.Add(New CodeParameter("Code", "COMMITTEE_POSITION_CODE", True))
            End With
            List.Add(CommitteePositionSubCodeProperty)

            Dim StaffUserIdProperty As New CodePropertyInfo
            With StaffUserIdProperty
                .Name = "StaffUserId"
                .ColumnName = "STAFF_USER_ID"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' The staff lookup is scoped by the ORG_ID and ORG_UNIT_ID columns of the same
                ' row, so the valid staff users differ per organization and org unit.
                .Type = GetType(SecUser)
                .Caption = "Staff Assigned"
                .Description = "This code property displays the Staff User ID (the staff assigned)."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Campaign, Fund and Appeal repeat these two parameters exactly. All four lookups
                ' therefore change together when a row's organization or org unit changes.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            List.Add(StaffUserIdProperty)

            Dim SubsystemProperty As New CodePropertyInfo
            With SubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' Subsystem is required and has no lookup parameters of its own. RateStructure,
                ' RateCode and AuthorRoleCode depend on its value through their SUBSYSTEM
                ' parameter.
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                .PropertySequenceNumber = 4
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(SubsystemProperty)

            Dim AuthorRoleCodeProperty As New CodePropertyInfo
            With AuthorRoleCodeProperty
                .Name = "AuthorRoleCode"
                .ColumnName = "AUTHOR_ROLE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Author Role Code"
                .Description = "This code property displays the Author Role code."
                ' AuthorRoleCode is read-only on insert and update like AbstractSubmissionId. Its
                ' lookup takes its subsystem from this row's SUBSYSTEM column, so the valid codes
                ' change with the row.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
                .Parameters.Add(New CodeParameter("Type", "AUTHOR_ROLE", False))
            End With
            List.Add(AuthorRoleCodeProperty)

            Dim CampaignProperty As New CodePropertyInfo
            With CampaignProperty
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' CampaignList, FundList and AppealList serve as the lookup types here in place of
                ' AppCode. These three lookups are scoped by the row's ORG_ID and ORG_UNIT_ID, not
                ' by fixed subsystem and type values.
                .Type = GetType(CampaignList)
                .Caption = "Campaign"
                .Description = "This code property displays the Campaign."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            List.Add(CampaignProperty)

            Dim FundProperty As New CodePropertyInfo
            With FundProperty
                .Name = "Fund"
                .ColumnName = "FUND"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(FundList)
                .Caption = "Fund"
                .Description = "This code property displays the Fund."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            List.Add(FundProperty)

            Dim AppealProperty As New CodePropertyInfo
            With AppealProperty
                .Name = "Appeal"
                .ColumnName = "APPEAL"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppealList)
                .Caption = "Appeal"
                .Description = "This code property displays the Appeal."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            List.Add(AppealProperty)

            Dim AppealActivityCodeProperty As New CodePropertyInfo
            With AppealActivityCodeProperty
                .Name = "AppealActivityCode"
                .ColumnName = "APPEAL_ACTIVITY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Appeal Activity"
                .Description = "This code property displays the  Appeal Activity codes."
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' AppealActivityCode uses the fixed FND and APPEAL_ACTIVITY values. Unlike Appeal
                ' and Fund, it is therefore not scoped by the row's organization.
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))
            End With
            List.Add(AppealActivityCodeProperty)

            Dim TextProperty As New ListPropertyInfo
            With TextProperty
                .Name = "Text"
                .Type = GetType(API.CustomerInfo.ICustomerActivityText)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                ' Text, ReferenceProducts, ActivityDocs and Communications set an empty caption,
                ' while every other relationship here has one.
                .Caption = ""
                .Description = "This list property displays the Activity Text object based on the Activity Id of the contact tracking record."
                ' IsValueType is False on every list property and True on every value and code
                ' property. It is True even for the code properties, whose .Type is a lookup
                ' class.
                .IsValueType = False
                ' Each relationship names an element interface in .Type and a collection interface
                ' here. For the five list-valued relationships with MaxOccurs 0
                ' (FollowUpActivityViews, ReferenceProducts, MoreSubjects, ActivityDocs and
                ' Communications), the two are the same interface. For the single-record
                ' relationships they differ.
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivityTextList)
                ' MinOccurs is 0 on every relationship in this schema, so none of them declares
                ' that a related record must exist.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The text is a Child relationship of at most one record, linked on
                ' CustomerActivityId with Cascade.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                ' Five relationships are Child: Text, CustomerActivityOutlookMsgInfo,
                ' ReferenceProducts, MoreSubjects and ActivityDocs. Every other relationship here
                ' is a Reference.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(TextProperty)

            Dim CustomerProperty As New ListPropertyInfo
            With CustomerProperty
                .Name = "Customer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Customer Record"
                .Description = "This list property displays the customer record to which an activity belongs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Customer is the owner record. Both MasterCustomerId and SubCustomerId must
                ' match, so a change to either key selects a different customer.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(CustomerProperty)

            Dim FollowUpActivityViewsProperty As New ListPropertyInfo
            With FollowUpActivityViewsProperty
                .Name = "FollowUpActivityViews"
                ' The element type is the interface this class itself implements. The follow-ups
                ' therefore come back as another customer activity view list whose rows carry this
                ' same relationship, so a chain of follow-ups can be walked one level at a time.
                .Type = GetType(API.CustomerInfo.ICustomerActivityViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Follow Up Activities"
                .Description = "This list property returns any follow-up activity views for a contact record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivityViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This is the reverse of ParentActivityRecord. The follow-ups are rows of this
                ' same view whose ParentActivityId equals this row's CustomerActivityId. For
                ' example, activity 500 with two follow-ups saved under ParentActivityId 500
                ' yields a list of two. MaxOccurs is 0 on every list-valued relationship in this
                ' schema, while lookups expecting at most one record use 1.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "ParentActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(FollowUpActivityViewsProperty)

            Dim ReferenceCustomerProperty As New ListPropertyInfo
            With ReferenceCustomerProperty
                .Name = "ReferenceCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Reference Customer"
                .Description = "This list property displays the customer record containing the reference customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' In each RelationshipPair, the first name is a property of this row and the
                ' second is a property on the target type. For example, a row with
                ' ReferenceMasterCustomer 000123 and ReferenceSubCustomer 0 looks for the
                ' ICustomer whose MasterCustomerId is 000123 and SubCustomerId is 0.
                .Relationship.Add(New RelationshipPair("ReferenceMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("ReferenceSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ReferenceCustomerProperty)

            Dim EmployerProperty As New ListPropertyInfo
            With EmployerProperty
                .Name = "Employer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Employer"
                .Description = "This list property displays the customer record containing the employer customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This has the same shape as ReferenceCustomer, using the employer pair.
                ' EmployerSubCustomer is allowed down to -999 in this schema, and whatever value
                ' it holds is passed on as the SubCustomerId to match.
                .Relationship.Add(New RelationshipPair("EmployerMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("EmployerSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(EmployerProperty)

            Dim ParentActivityRecordProperty As New ListPropertyInfo
            With ParentActivityRecordProperty
                .Name = "ParentActivityRecord"
                .Type = GetType(API.CustomerInfo.ICustomerActivity)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Parent Activity Record"
                .Description = "This list property links to the parent activity record for follow-up."
                .IsValueType = False
                ' The parent comes from ICustomerActivities, while the children in
                ' FollowUpActivityViews come from this view's own list type. Navigating up and
                ' navigating down therefore return different kinds of record.
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The parent is loaded through ICustomerActivities, not through this view. It
                ' comes back as an ICustomerActivity without the view-only fields such as
                ' ChildCount or LastFirstName. A row whose ParentActivityId still holds its
                ' default of 0 looks up activity ID 0.
                .Relationship.Add(New RelationshipPair("ParentActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ParentActivityRecordProperty)

            Dim LetterInfoProperty As New ListPropertyInfo
            With LetterInfoProperty
                .Name = "LetterInfo"
                .Type = GetType(API.ApplicationInfo.IApplicationStandardLetter)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Letter Information"
                .Description = "This value property displays the standard letter information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationStandardLetters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' A letter is matched on LetterId together with the row's organization keys. The
                ' same LetterId under two organizations can therefore resolve to two different
                ' letters.
                .Relationship.Add(New RelationshipPair("LetterId", "LetterId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Cascade))
                ' The org unit pair passes False as its third argument, while the LetterId and
                ' OrganizationId pairs pass True. Keep the flags per pair when the key list is
                ' edited, since the letter lookup is keyed differently on the org unit than on the
                ' other two columns.
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(LetterInfoProperty)

            Dim CustomerActivityOutlookMsgInfoProperty As New ListPropertyInfo
            With CustomerActivityOutlookMsgInfoProperty
                .Name = "CustomerActivityOutlookMsgInfo"
                .Type = GetType(API.CustomerInfo.ICustomerActivityOutlookMsg)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "CustomerActivityOutlookMsgInfo"
                .Description = "This list property displays the Outlook message logged as a customer activity."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivityOutlookMsgs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' ActivityMessageId is declared as Integer even though its TypeRef is NUMERIC_ID.
                ' The other NUMERIC_ID columns here are Long with a maximum of 999999999999.
                ' Values on this key must stay within Integer range, at most 2147483647.
                .Relationship.Add(New RelationshipPair("ActivityMessageId", "CustomerActivityMsgId", True, Enumerations.ValuePropogationFlags.Cascade))
                ' This is Child like Text, and MaxOccurs 1 allows at most one Outlook message per
                ' row, unlike the unbounded Child lists further down.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(CustomerActivityOutlookMsgInfoProperty)

            Dim StaffUserInfoProperty As New ListPropertyInfo
            With StaffUserInfoProperty
                .Name = "StaffUserInfo"
                .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityUser)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Staff User"
                .Description = "This list property displays the Staff User's information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' StaffUserInfo resolves StaffUserId against UserId on IPersonaSecurityUsers. This
                ' is the record behind the StaffUserId code above.
                .Relationship.Add(New RelationshipPair("StaffUserId", "UserId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(StaffUserInfoProperty)

            Dim NotificationSentMessageProperty As New ListPropertyInfo
            With NotificationSentMessageProperty
                .Name = "NotificationSentMessage"
                .Type = GetType(API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Notification Sent Message"
                .Description = "This list property returns the notification sent message information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.NotificationServiceInfo.INotificationserviceNotificationSentMessages)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The target property name Uniqueid is spelled as it stands on the notification
                ' sent message type and must match it exactly.
                .Relationship.Add(New RelationshipPair("NTSSentMessageUniqueID", "Uniqueid", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(NotificationSentMessageProperty)

            Dim MarketCodeInfoProperty As New ListPropertyInfo
            With MarketCodeInfoProperty
                .Name = "MarketCodeInfo"
                .Type = GetType(API.MarketingInfo.IMarketingMarketMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Market Code Info"
                .Description = "This list property displays the market code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMarketMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The three marketing lookups, MarketCodeInfo, ListCodeInfo and KeyCodeInfo, use
                ' ValuePropogationFlags.None on every pair. Every other relationship in this
                ' schema uses Cascade. Copying one of the other relationships over these would
                ' change that behaviour.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("MarketCode", "MarketCode", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(MarketCodeInfoProperty)

            Dim ListCodeInfoProperty As New ListPropertyInfo
            With ListCodeInfoProperty
                .Name = "ListCodeInfo"
                .Type = GetType(API.MarketingInfo.IMarketingListMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "List Code Info"
                .Description = "This list property displays the list code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingListMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
                ' ListCodeInfo and KeyCodeInfo copy the MarketCodeInfo layout key for key. They
                ' differ only in the third pair and in the target interfaces.
                .Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ListCodeInfoProperty)

            Dim KeyCodeInfoProperty As New ListPropertyInfo
            With KeyCodeInfoProperty
                .Name = "KeyCodeInfo"
                .Type = GetType(API.MarketingInfo.IMarketingMailMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Key Code Info"
                .Description = "This list property displays the key code information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(KeyCodeInfoProperty)

            Dim AppealActivityProperty As New ListPropertyInfo
            With AppealActivityProperty
                .Name = "AppealActivity"
                .Type = GetType(API.FundRaisingInfo.IFundRaisingAppealActivity)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Related Appeal Activity"
                .Description = "This list property displays the appeal activity."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingAppealActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The appeal activity is found by FundRaisingAppealActivityId alone, with no
                ' organization keys, unlike the marketing and letter lookups.
                .Relationship.Add(New RelationshipPair("FundRaisingAppealActivityId", "FundRaisingAppealActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(AppealActivityProperty)

            Dim ProspectMovesPlanInfoProperty As New ListPropertyInfo
            With ProspectMovesPlanInfoProperty
                .Name = "ProspectMovesPlanInfo"
                .Type = GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Related Prospect Moves Plan"
                .Description = "This list property displays the prospect moves plan."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The plan is found by the Long plan ID alone. PlanId and the task name take no
                ' part in the match.
                .Relationship.Add(New RelationshipPair("FundRaisingProspectMovesPlanId", "FundRaisingProspectMovesPlanId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ProspectMovesPlanInfoProperty)

            Dim ReferenceProductsProperty As New ListPropertyInfo
            With ReferenceProductsProperty
                .Name = "ReferenceProducts"
                .Type = GetType(API.CustomerInfo.ICustomerActivityProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property returns referenced products based on the Activity Id of the contact tracking record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivityProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' ReferenceProducts, MoreSubjects and ActivityDocs are Child lists keyed on
                ' CustomerActivityId with no upper bound (MaxOccurs 0). The shared activity ID is
                ' what ties each of them to this row.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ReferenceProductsProperty)

            Dim MoreSubjectsProperty As New ListPropertyInfo
            With MoreSubjectsProperty
                .Name = "MoreSubjects"
                .Type = GetType(API.CustomerInfo.ICustomerActivitySubjects)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "More Subjects"
                .Description = "This list property returns more subjects and topics based on the Activity Id of the contact tracking record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivitySubjects)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Nothing in the schema links MoreSubjectsCount to this list. Likewise,
                ' AttachmentsCount is not linked to ActivityDocs, nor ReferenceProductsCount to
                ' ReferenceProducts.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(MoreSubjectsProperty)

            Dim OnBehalfCustomerProperty As New ListPropertyInfo
            With OnBehalfCustomerProperty
                .Name = "OnBehalfCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "On Behalf Customer"
                .Description = "This list property displays the on behalf customer record to which the activity belongs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' OnBehalfSubCustomer may go up to 9999 in this schema. For example, sub ID 1500
                ' is inside its own range and is passed unchanged as the SubCustomerId to match.
                .Relationship.Add(New RelationshipPair("OnBehalfMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("OnBehalfSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(OnBehalfCustomerProperty)

            Dim ActivityDocsProperty As New ListPropertyInfo
            With ActivityDocsProperty
                .Name = "ActivityDocs"
                .Type = GetType(API.CustomerInfo.ICustomerActivityDocuments)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "The property lists all the documents attached to the activity"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivityDocuments)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' ActivityDocs has no upper bound on documents. AttachmentToolTip and
                ' AttachmentImageIcon further down are unmapped strings that the schema does not
                ' derive from this list.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ActivityDocsProperty)

            Dim CommunicationsProperty As New ListPropertyInfo
            With CommunicationsProperty
                .Name = "Communications"
                .Type = GetType(API.CustomerInfo.ICustomerCommunications)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays customer communication records based on the master customer Id and sub customer Id."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerCommunications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Communications is keyed on the customer pair, not on the activity. It returns
                ' every communication record of the customer, not only those tied to this
                ' activity.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                ' For example, two activities of customer 000123 with sub ID 0 both list the same
                ' communication records, because the activity ID takes no part in this key.
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(CommunicationsProperty)

            Dim ActivityInfoProperty As New ListPropertyInfo
            With ActivityInfoProperty
                .Name = "ActivityInfo"
                .Type = GetType(API.CustomerInfo.ICustomerActivity)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Activity"
                .Description = "This list property returns original Activity object."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' ActivityInfo links to the ICustomerActivities record with the same ID. It
                ' returns the underlying activity rather than this view row.
                .Relationship.Add(New RelationshipPair("CustomerActivityId", "CustomerActivityId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ActivityInfoProperty)

            Dim PersonContactedCustomerProperty As New ListPropertyInfo
            With PersonContactedCustomerProperty
                .Name = "PersonContactedCustomer"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Person Contacted Customer"
                .Description = "This list property displays the person contacted customer record to which the activity belongs."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This uses the same two key pairs as ReferenceCustomer, ReferenceMasterCustomer
                ' and ReferenceSubCustomer, so both properties resolve to the same customer
                ' record. The PersonContacted text column takes no part in this link. Changing the
                ' keys of one of the two properties without the other makes them point at
                ' different records.
                .Relationship.Add(New RelationshipPair("ReferenceMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.Add(New RelationshipPair("ReferenceSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Cascade))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(PersonContactedCustomerProperty)

            ' MoreSubjectsCount, AttachmentsCount and ReferenceProductsCount set no ColumnName, so
            ' this schema maps them to no column of the view. Their values are not filled from
            ' CUS_ACTIVITY_VW by this mapping.
            Dim MoreSubjectsCountProperty As New IntegerValuePropertyInfo
            With MoreSubjectsCountProperty
                .Name = "MoreSubjectsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "More Subjects Count"
                .Description = "Returns more subjects count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(MoreSubjectsCountProperty)

            Dim AttachmentsCountProperty As New IntegerValuePropertyInfo
            With AttachmentsCountProperty
                .Name = "AttachmentsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Attachments Count"
                .Description = "Returns attachments count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(AttachmentsCountProperty)

            Dim ReferenceProductsCountProperty As New IntegerValuePropertyInfo
            With ReferenceProductsCountProperty
                .Name = "ReferenceProductsCount"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Reference Products Count"
                .Description = "Returns reference products count"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ReferenceProductsCountProperty)

            ' ResolvedText sets no ColumnName, so this schema maps it to no view column. Its
            ' description ties it to ResolvedFlag.
            Dim ResolvedTextProperty As New StringValuePropertyInfo
            With ResolvedTextProperty
                .Name = "ResolvedText"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolved"
                .Description = "Returns resolved text based on resolved flag"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ResolvedTextProperty)

            Dim EmailToolTipProperty As New StringValuePropertyInfo
            With EmailToolTipProperty
                .Name = "EmailToolTip"
                ' EmailToolTip, AttachmentToolTip, ResolveToolTip and TopicSubject have no
                ' ColumnName, no MaxLength and no DefaultValue. This schema neither fills them
                ' from the view nor gives them a starting value.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Email ToolTip"
                .Description = "Returns tooltip information for email"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(EmailToolTipProperty)

            Dim AttachmentToolTipProperty As New StringValuePropertyInfo
            With AttachmentToolTipProperty
                .Name = "AttachmentToolTip"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Attachment ToolTip"
                .Description = "Returns tooltip information for attachements"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(AttachmentToolTipProperty)

            Dim ResolveToolTipProperty As New StringValuePropertyInfo
            With ResolveToolTipProperty
                .Name = "ResolveToolTip"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolve ToolTip"
                .Description = "Returns tooltip information for resolved flag"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(ResolveToolTipProperty)

            Dim TopicSubjectProperty As New StringValuePropertyInfo
            With TopicSubjectProperty
                .Name = "TopicSubject"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Topic/Subject"
                .Description = "Returns topic and subject"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            List.Add(TopicSubjectProperty)

            ' The icon properties below are typed String with the default "False" as text, not as
            ' a Boolean. Comparisons against them must use the string value.
            Dim EmailImageIconProperty As New StringValuePropertyInfo
            With EmailImageIconProperty
                .Name = "EmailImageIcon"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Email"
                .Description = "Returns true if email message is not empty."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .DefaultValue = "False"
            End With
            List.Add(EmailImageIconProperty)

            Dim ResolutionImageIconProperty As New StringValuePropertyInfo
            With ResolutionImageIconProperty
                .Name = "ResolutionImageIcon"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Resolution"
                .Description = "Used to show icon if resolution is not empty."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Each icon property's description names the value it reflects, Resolution here.
                ' The schema itself sets only the string default and no rule that computes the
                ' icon.
                .DefaultValue = "False"
            End With
            List.Add(ResolutionImageIconProperty)

            Dim CommentImageIconProperty As New StringValuePropertyInfo
            With CommentImageIconProperty
                .Name = "CommentImageIcon"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "Used to show icon if activity text is not empty."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .DefaultValue = "False"
            End With
            List.Add(CommentImageIconProperty)

            Dim AttachmentImageIconProperty As New StringValuePropertyInfo
            With AttachmentImageIconProperty
                .Name = "AttachmentImageIcon"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Attachment"
                .Description = "Used to show icon if attachments are there."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .DefaultValue = "False"
            End With
            List.Add(AttachmentImageIconProperty)

            ' OverdueText also defaults to the string "False" and has no column mapping, like the
            ' icon properties above.
            Dim OverdueTextProperty As New StringValuePropertyInfo
            With OverdueTextProperty
                .Name = "OverdueText"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Overdue"
                .Description = "Used to show icon if activity is overdue."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .DefaultValue = "False"
            End With
            List.Add(OverdueTextProperty)

            ' The schema is registered only after all properties have been added. Anything added
            ' to List after this line is not part of the registered schema setup.
            Schemas.Add(List)
        End Sub

#End Region

#Region "Shared Interface"

        ''' <summary>
        ''' Return an enumerable (shared) collection of PropertyDescriptors for the CustomerActivityView object.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item interface is resolved to its runtime type through Global.App, so the
            ' descriptors describe whatever type the application has registered for
            ' ICustomerActivityView.
            Dim _Type As Type = Global.App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerActivityView))
            ' FlattenHierarchy lets a public static PropertyDescriptors method declared on a base
            ' class be found as well. GetMethod by name alone throws AmbiguousMatchException if
            ' more than one public static overload with that name exists.
            Dim mi As System.Reflection.MethodInfo = _Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the type has no such method, the standard component-model descriptors for the
            ' type are returned instead.
            If mi Is Nothing Then Return TypeDescriptor.GetProperties(_Type)
            ' The method is static and is invoked with no target and no arguments, so it must take
            ' no parameters. Its result is cast to PropertyDescriptorCollection, and that cast
            ' throws InvalidCastException if the method returns any other type.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region
    End Class

End Namespace
