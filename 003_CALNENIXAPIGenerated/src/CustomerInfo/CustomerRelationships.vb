' Defines a bindable, serializable collection of customer relationship records and the metadata
' schema that maps each item to the CUS_RELATIONSHIP table. InitializeClass resolves the concrete
' list and item types from their interfaces through App. InitializeSchema then uses the list
' interface to name a Schema that holds key, value, code-list, child-list and columnless
' properties. Typed wrappers around the untyped base collection cast their results to
' ICustomerRelationship, and Fill narrows loading to one relationship id. The action and
' validation methods throw here and are Overridable, so working versions come only from a class
' that overrides them.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances
    ''' round-trip through .NET serialization. ListBindable and Bindable mark the collection for
    ''' data binding in component designers.
    ''' </summary>
    <Serializable(),
    System.ComponentModel.ListBindable(True),
    System.ComponentModel.Description("A collection of CustomerRelationship objects."),
    System.ComponentModel.Bindable(True)>
    Public Class CustomerRelationships
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerRelationships
        ''' <summary>
        ''' Backing field for CanFireOnPrimaryEmployementChange. It is Friend, so code elsewhere in
        ''' the assembly can set it without going through the property. It starts False, the Boolean
        ''' default, and within this class only the property reads or writes it.
        ''' </summary>
        Friend _CanFireOnPrimaryEmployementChange As Boolean


#Region "Constructors"

        ''' <summary>
        ''' Parameterless construction leaves setup to the base class, and InitializeClass supplies
        ''' the default name when the name is empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes both identifiers unchanged to the base constructor, which decides how they are
        ''' used.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A non-empty Name given here survives InitializeClass, which replaces only an empty name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that matches the Serializable attribute; the base class
        ''' restores state from info and context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection's identity for the framework: a default name, the namespace, and the
        ''' list and item interfaces paired with concrete types resolved at run time through
        ''' App.GetAPITypeForInterface. InitializeSchema names its schema from _ListInterface, so
        ''' this setup has to happen before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name such as "Relationships" passed to the
            ' (Name, ParentObject) constructor is kept, while "" becomes "CustomerRelationships".
            If Me.Name.Length = 0 Then
                Name = "CustomerRelationships"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationships)
            ' The concrete list type comes from App's interface mapping rather than being fixed in
            ' this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationship)
            ' Same lookup for items. PropertyDescriptors repeats this resolution on its own
            ' because it is Shared and cannot read these instance fields.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region


#Region "Collection Methods"

        ''' <summary>
        ''' Typed indexer over the base list. Out-of-range indexes yield Nothing instead of
        ''' throwing. With three items, indexes 0 to 2 return elements, while -1 or 3 return
        ''' Nothing, so callers must check the result. The non-short-circuit And evaluates both
        ''' bounds, which is harmless because neither comparison can fail.
        ''' </summary>
        Public Overloads ReadOnly Property Item( _
        ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelationship Implements ICustomerRelationships.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerRelationship)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection for a single relationship id by replacing the filter with one
        ''' criterion and then calling the base Fill. Reset must come first, or criteria left from
        ''' an earlier query would be combined with the new id. Being Overridable, a derived class
        ''' can change how this lookup is made.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerRelationshipId As Long)
            Filter.Reset()
            ' The criterion name must match the schema property name CustomerRelationshipId
            ' defined in InitializeSchema.
            Filter.Add("CustomerRelationshipId", CustomerRelationshipId)
            Fill()
        End Sub

        ''' <summary>
        ''' Adds through the base collection and returns Count - 1, read after the add. If there
        ''' were two items before a successful append, the result is 2, the index of the new last
        ''' element.
        ''' </summary>
        Public Function Add(ByVal Item As ICustomerRelationship) As Integer Implements ICustomerRelationships.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows the untyped base AddNew only to return ICustomerRelationship, leaving creation
        ''' and insertion to the base method. Unlike CreateNew, it sets no IsNewObjectFlag here.
        ''' </summary>
        Public Shadows Function AddNew() As ICustomerRelationship Implements ICustomerRelationships.AddNew
            Return CType(MyBase.AddNew(), ICustomerRelationship)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and returns it typed as ICustomerRelationship.
        ''' </summary>
        Public Function CreateNew() As ICustomerRelationship Implements ICustomerRelationships.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()

            ' The flag is set on the IBusinessObject reference before the cast, so the caller
            ' receives an object already marked as new.
            obj.IsNewObjectFlag = True
            Return CType(obj, ICustomerRelationship)
        End Function

        ''' <summary>
        ''' Typed pass-through to the base Remove; what happens for an item that is not in the
        ''' collection is decided by the base class.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationship) Implements ICustomerRelationships.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

        ''' <summary>
        ''' Exposes the Friend backing field through the interface, with no validation or side
        ''' effect on set. It is Overridable, so a derived class can attach behaviour to changes of
        ''' this flag.
        ''' </summary>
        Public Overridable Property CanFireOnPrimaryEmployementChange() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationships.CanFireOnPrimaryEmployementChange
            Get
                Return _CanFireOnPrimaryEmployementChange
            End Get
            Set(ByVal Value As Boolean)
                _CanFireOnPrimaryEmployementChange = Value
            End Set
        End Property


        ' --- Generated  Actions related Code ---
        Public Overridable Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationships.CreateCorporateRelationship
            ' Every call throws NotImplementedException. The method is Overridable and implements
            ' the interface, so a working result is available only from a class that overrides it.
            Throw New NotImplementedException(" CreateCorporateRelationship is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Same contract as the four-argument overload plus an IsEntryAutoCreated value, which
        ''' matches the Friend IsEntryAutoCreated property defined in the schema. This overload also
        ''' throws on every call.
        ''' </summary>
        Public Overridable Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer, ByVal IsEntryAutoCreated As Boolean) As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationships.CreateCorporateRelationship
            Throw New NotImplementedException(" CreateCorporateRelationship is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ' --- Generated  Validation related Code ---
        Public Overridable Function ValidateNewOrModifiedItems() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationships.ValidateNewOrModifiedItems
            ' Throws on every call in this class, so callers that rely on
            ' ValidateNewOrModifiedItems need an overriding implementation.
            Throw New NotImplementedException(" ValidateNewOrModifiedItems is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Builds the single Schema that describes an item: one key column, nine fields with
        ''' sequence numbers 1 to 9, audit and flag columns, four child-list properties and several
        ''' properties without a ColumnName. Each property object is created, configured in a With
        ''' block and added in turn, and the finished schema is appended to Schemas at the end.
        ''' Schema.Name comes from _ListInterface, so InitializeClass must already have set it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema
            ' Variables such as mProperty, sProperty, dProperty and objOProperty are reused for
            ' several properties. Each reuse first assigns a fresh New instance, so definitions
            ' already added are not altered.
            Dim mProperty As BooleanValuePropertyInfo
            Dim sProperty As StringValuePropertyInfo
            Dim dProperty As DateValuePropertyInfo
            Dim objOProperty As ObjectValuePropertyInfo
            Dim listProperty As ListPropertyInfo
            Dim createdon As DateValuePropertyInfo
            Dim relationshipid As LongValuePropertyInfo
            Dim changedon As DateValuePropertyInfo
            Dim changedby As StringValuePropertyInfo
            Dim concurrencyid As LongValuePropertyInfo
            Dim comments As StringValuePropertyInfo
            Dim currentflag As BooleanValuePropertyInfo
            Dim jobfunctioncode As CodePropertyInfo
            Dim relationshipcode As CodePropertyInfo
            Dim relationshiptype As CodePropertyInfo
            Dim reciprocalcode As CodePropertyInfo
            Dim subcustomerid As IntegerValuePropertyInfo
            Dim relatedsubcustomerid As IntegerValuePropertyInfo
            Dim relatedcustomer As StringValuePropertyInfo
            Dim relatedcustomerId As StringValuePropertyInfo
            Dim ReciprocalId As LongValuePropertyInfo

            Dim PrimaryFamilyContactName As StringValuePropertyInfo
            Dim ObjectXRelationshipTypeDescriptionProp As StringValuePropertyInfo

            Dim ObjectXReciprocalCodeDescriptionProp As StringValuePropertyInfo


            ' ItemCaption is the display name for one item, and DatabaseObjectType marks the
            ' source as a table.
            schema = New Schema
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Customer Relationship"
            schema.TableName = "CUS_RELATIONSHIP"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' --- Property Definitions ---

            relationshipid = New LongValuePropertyInfo
            ' This is the only key column (KeyPosition 1) and the first in sequence. Its range, 0
            ' to 999999999999 (twelve nines), lies within the Int64 type declared for it.
            With relationshipid
                .Name = "CustomerRelationshipId"
                .ColumnName = "CUS_RELATIONSHIP_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Relationship ID"
                .Description = "This value property displays the relationship ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .PropertySequenceNumber = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"

            End With
            schema.Add(relationshipid)

            sProperty = New StringValuePropertyInfo
            ' Required and read-only on update, so it can be supplied for a new row but is not
            ' meant to change afterwards. MaxLength is read from App.ApplicationRuntimeParameters
            ' when the schema is built. The value is configured for upper-casing with left-side
            ' "0" padding and no prefix.
            With sProperty
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .PropertySequenceNumber = 2
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"

            End With
            schema.Add(sProperty)

            subcustomerid = New IntegerValuePropertyInfo
            ' An Int32 limited to 0 through 999. Like MasterCustomerId it is required and fixed
            ' after insert, and the pair is what the Customer list property matches on.
            With subcustomerid
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .PropertySequenceNumber = 3
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(subcustomerid)

            relatedcustomerId = New StringValuePropertyInfo
            ' Same length, casing and padding rules as MasterCustomerId, but not required, and
            ' still fixed after insert. Its sequence number 5 puts it after RelatedName (4) even
            ' though it is added to the schema first, so PropertySequenceNumber and Add order
            ' differ here.
            With relatedcustomerId
                .Name = "RelatedMasterCustomerId"
                .ColumnName = "RELATED_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Related Customer ID"
                .Description = "This value property displays the related customer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .PropertySequenceNumber = 5
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(relatedcustomerId)

            relatedsubcustomerid = New IntegerValuePropertyInfo
            ' Mirrors SubCustomerId's 0 to 999 range but without IsRequired. Together with
            ' RelatedMasterCustomerId it feeds the RelatedCustomer list property.
            With relatedsubcustomerid
                .Name = "RelatedSubCustomerId"
                .ColumnName = "RELATED_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Sub ID"
                .Description = "This value property displays the related sub customer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .PropertySequenceNumber = 6
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(relatedsubcustomerid)

            relatedcustomer = New StringValuePropertyInfo
            ' Required, unlike the related ids, so the schema demands a related name even when no
            ' related customer id is set. It is limited to 80 characters and fixed after insert.
            With relatedcustomer
                .Name = "RelatedName"
                .ColumnName = "RELATED_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Related Customer"
                .Description = "This value property displays the related customer name."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .PropertySequenceNumber = 4
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(relatedcustomer)

            ReciprocalId = New LongValuePropertyInfo
            ' Required, yet given DefaultValue 0, so a new row starts with 0 rather than an empty
            ' value. It uses the same 0 to 999999999999 range as CustomerRelationshipId.
            With ReciprocalId
                .Name = "ReciprocalId"
                .ColumnName = "RECIPROCAL_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Reciprocal ID"
                .Description = "This value property displays the reciprocal ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"

            End With
            schema.Add(ReciprocalId)

            dProperty = New DateValuePropertyInfo
            With dProperty
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                ' App.ServerDateTime.Date is evaluated once, while InitializeSchema runs. The
                ' default is therefore the server's date at schema construction, with the time cut
                ' to midnight, and is not recomputed for each new row.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(dProperty)

            dProperty = New DateValuePropertyInfo
            ' Optional with no default, so a relationship can leave it unset. The columnless
            ' EndDateString property further down is described as its string form.
            With dProperty
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(dProperty)

            mProperty = New BooleanValuePropertyInfo
            ' Unlike the other Boolean columns, this one has an explicit default of False.
            ' IsRelationshipCreatedByAffiliateManager below is described as driving this flag's
            ' default for new relationships.
            With mProperty
                .Name = "PrimaryEmployerFlag"
                .ColumnName = "PRIMARY_EMPLOYER_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Primary Employer"
                .Description = "This value property allows setting the Primary Employer flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(mProperty)

            mProperty = New BooleanValuePropertyInfo
            ' Has no DefaultValue, unlike PrimaryEmployerFlag, so its starting value is left to
            ' the property framework.
            With mProperty
                .Name = "FullTimeFlag"
                .ColumnName = "FULL_TIME_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Full Time"
                .Description = "This value property allows setting the Full Time flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(mProperty)

            sProperty = New StringValuePropertyInfo
            ' Optional, with the same 80-character limit and FULL_NAME type reference as
            ' RelatedName.
            With sProperty
                .Name = "SupervisorName"
                .ColumnName = "SUPERVISOR_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Supervisor"
                .Description = "This value property displays the name of the supervisor."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"

            End With
            schema.Add(sProperty)

            mProperty = New BooleanValuePropertyInfo
            With mProperty
                .Name = "PrimaryContactFlag"
                .ColumnName = "PRIMARY_CONTACT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Primary Contact"
                .Description = "This value property allows setting the Primary Contact flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            schema.Add(mProperty)

            sProperty = New StringValuePropertyInfo
            ' Audit column ADDOPER: required, upper-cased and at most 20 characters, sharing the
            ' USER_ID type reference with ChangedBy. AddedOn, ChangedBy and ChangedOn below are
            ' all optional in the schema.
            With sProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"

            End With
            schema.Add(sProperty)

            createdon = New DateValuePropertyInfo
            With createdon
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"

            End With
            schema.Add(createdon)

            changedby = New StringValuePropertyInfo
            With changedby
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"

            End With
            schema.Add(changedby)

            changedon = New DateValuePropertyInfo
            With changedon
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"

            End With
            schema.Add(changedon)

            concurrencyid = New LongValuePropertyInfo
            ' Defaults to 0 and has its own CONCURRENCY_ID type reference instead of NUMERIC_ID,
            ' while its range matches the other Int64 ids.
            With concurrencyid
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"

            End With
            schema.Add(concurrencyid)

            comments = New StringValuePropertyInfo
            ' Free text of up to 255 characters under the COMMENTS_MEDIUM type reference.
            With comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Comments"
                .Description = "This value property displays any comments related to customer relationships."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "COMMENTS_MEDIUM"

            End With
            schema.Add(comments)

            currentflag = New BooleanValuePropertyInfo
            ' Named ActiveFlag and mapped to ACTIVE_FLAG but captioned "Current". No default is
            ' set.
            With currentflag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Current"
                .Description = "This property tells whether a relationship is active ar inactive."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"

            End With
            schema.Add(currentflag)

            jobfunctioncode = New CodePropertyInfo
            ' Its code list type is AppCode, and its two parameters carry fixed values, subsystem
            ' CUS and type JOB_FUNCTION, each passed with False as the third argument. It is
            ' optional and has no sequence number.
            With jobfunctioncode
                .Name = "JobFunctionCode"
                .ColumnName = "JOB_FUNCTION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeList
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Job Function"
                .Description = "This code property displays the Job Function code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New Core.CodeParameter( _
                    "Subsystem", "CUS", False))
                .Parameters.Add(New Core.CodeParameter( _
                    "Type", "JOB_FUNCTION", False))

            End With
            schema.Add(jobfunctioncode)

            relationshipcode = New CodePropertyInfo
            ' A required code whose list type is CustomerRelationshipCodeList. Its single
            ' parameter has a name and value that both match this table's RELATIONSHIP_TYPE
            ' column, and it is passed with True as the third argument, unlike JobFunctionCode's
            ' fixed values. Sequence 8 places it right after RelationshipType (7).
            With relationshipcode
                .Name = "RelationshipCode"
                .ColumnName = "RELATIONSHIP_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeList
                .Type = GetType(CALNENIX.API.Core.CustomerRelationshipCodeList)
                .Caption = "Relationship"
                .Description = "This code property displays the Relationship code."
                .PropertySequenceNumber = 8
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New Core.CodeParameter( _
                    "RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", True))

            End With
            schema.Add(relationshipcode)

            relationshiptype = New CodePropertyInfo
            ' First in the type, code and reciprocal chain. It takes no parameters, while
            ' RelationshipCode refers to RELATIONSHIP_TYPE and ReciprocalCode refers to both
            ' RELATIONSHIP_TYPE and RELATIONSHIP_CODE.
            With relationshiptype
                .Name = "RelationshipType"
                .ColumnName = "RELATIONSHIP_TYPE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeList
                .Type = GetType(CALNENIX.API.Core.CustomerRelationshipTypeList)
                .Caption = "Relationship Type"
                .Description = "This code property displays the Relationship Type."
                .PropertySequenceNumber = 7
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(relationshiptype)

            reciprocalcode = New CodePropertyInfo
            ' Its two parameters name RELATIONSHIP_TYPE and RELATIONSHIP_CODE, so its list
            ' definition refers to both columns that come before it in sequence 7, 8, 9.
            With reciprocalcode
                .Name = "ReciprocalCode"
                .ColumnName = "RECIPROCAL_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeList
                .Type = GetType(CALNENIX.API.Core.CustomerReciprocalCode)
                .Caption = "Reciprocal"
                .Description = "This code property displays the Recipricol code."
                .PropertySequenceNumber = 9
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New Core.CodeParameter("RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", True))
                .Parameters.Add(New Core.CodeParameter("RELATIONSHIP_CODE", "RELATIONSHIP_CODE", True))

            End With
            schema.Add(reciprocalcode)

            listProperty = New ListPropertyInfo
            ' Links each relationship to at most one ICustomer (MinOccurs 0, MaxOccurs 1) by
            ' matching MasterCustomerId and SubCustomerId to the same-named properties of the
            ' target, with values propagating from parent to child. The caption is empty.
            With listProperty
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays a customer object based on the Master Customer Id and Sub Customer Id of this relationship."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' In each pair the first name is this row's property and the second is the
                ' target's, as the RelatedCustomer pairs show. Both pairs pass True and
                ' ParentToChild.
                .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentAndChild
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(listProperty)


            listProperty = New ListPropertyInfo
            ' Same shape as Customer, but it pairs RelatedMasterCustomerId and
            ' RelatedSubCustomerId with the target's MasterCustomerId and SubCustomerId. The
            ' related party therefore resolves through the same ICustomers collection type.
            With listProperty
                .Name = "RelatedCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays a customer object based on the Related Master Customer Id and Related Sub Customer Id of this relationship."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("RelatedMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New Core.RelationshipPair("RelatedSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentAndChild
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(listProperty)

            listProperty = New ListPropertyInfo
            ' Has no relationship pairs, so no value from the row constrains it, and it uses
            ' MaxOccurs 0 where the customer links use 1. Access is Friend, unlike the ReadWrite
            ' customer lists.
            With listProperty
                .Name = "AllRelationshipTypes"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "All Relationship Types"
                .Description = "This list property displays all of the relationship types."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentAndChild
                .AccessModifier = Enumerations.AccessModifiers.Friend

            End With
            schema.Add(listProperty)

            listProperty = New ListPropertyInfo
            ' A Friend list linked only by RelationshipType, so the row's type value is the one
            ' value passed to the ICustomerRelationshipCodes target.
            With listProperty
                .Name = "RelationshipCodes"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Relationship Codes"
                .Description = "This list property displays the list of relationship codes."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("RelationshipType", "RelationshipType", True, Enumerations.ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentAndChild
                .AccessModifier = Enumerations.AccessModifiers.Friend

            End With
            schema.Add(listProperty)

            sProperty = New StringValuePropertyInfo
            ' From here on, the value properties have no ColumnName, and several descriptions call
            ' them transient. This one and IsEntryAutoCreated are Friend, while the rest are
            ' ReadWrite.
            With sProperty
                .Name = "CustomerRecordType"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Customer Record Type"
                .Description = "This transient property displays the customer record type."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Friend

            End With
            schema.Add(sProperty)

            mProperty = New BooleanValuePropertyInfo
            With mProperty
                .Name = "IsEntryAutoCreated"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Is Entry Auto Created"
                .Description = "This transient propety allows setting Is Entry Auto Created."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Friend

            End With
            schema.Add(mProperty)

            objOProperty = New ObjectValuePropertyInfo
            ' Holds an ICodeList object rather than a scalar, yet it is marked IsValueType True,
            ' like the other object-holding properties below.
            With objOProperty
                .Name = "RelationshipTypeFilteredList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Relationship Type List"
                .Description = "This transient preoprty displays the Relationship Type List filtered on the RecordType of the customer."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(objOProperty)


            sProperty = New StringValuePropertyInfo
            With sProperty
                .Name = "EndDateString"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "End Date"
                .Description = "This transient property displays the end date string."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(sProperty)

            ' The variable is named PrimaryFamilyContactName, but the property is registered as
            ' PrimaryFamilyContact, so code that looks it up by name must use the latter. Its
            ' description is empty.
            PrimaryFamilyContactName = New StringValuePropertyInfo
            With PrimaryFamilyContactName
                .Name = "PrimaryFamilyContact"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Primary Family Contact"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            schema.Add(PrimaryFamilyContactName)


            ' Description text for the RelationshipType code, held as a columnless string.
            ' ReciprocalCodeDescription below follows the same pattern for ReciprocalCode.
            ObjectXRelationshipTypeDescriptionProp = New StringValuePropertyInfo
            With ObjectXRelationshipTypeDescriptionProp
                .Name = "RelationshipTypeDescription"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Relationship Type Description"
                .Description = "Returns the description of RelationshipType Code"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite

            End With
            schema.Add(ObjectXRelationshipTypeDescriptionProp)


            ObjectXReciprocalCodeDescriptionProp = New StringValuePropertyInfo
            With ObjectXReciprocalCodeDescriptionProp
                .Name = "ReciprocalCodeDescription"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Reciprocal Code Description"
                .Description = "Displays the Description of ReciprocalCode"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            schema.Add(ObjectXReciprocalCodeDescriptionProp)

            objOProperty = New ObjectValuePropertyInfo
            ' Holds an IRequestSet of further transaction requests. Like
            ' UpdateReciprocalRelationshipRequest, which holds a single IRequest, it has no
            ' column.
            With objOProperty
                .Name = "AdditionalRequests"
                .Type = GetType(CALNENIX.Interfaces.IRequestSet)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Additional Requests"
                .Description = "This transient property holds additional transaction requests."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            schema.Add(objOProperty)

            objOProperty = New ObjectValuePropertyInfo
            With objOProperty
                .Name = "UpdateReciprocalRelationshipRequest"
                .Type = GetType(CALNENIX.Interfaces.IRequest)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Update Reciprocal Relationship Request"
                .Description = "Update Reciprocal Relationship Request"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            schema.Add(objOProperty)

            mProperty = New BooleanValuePropertyInfo
            ' Defaults to False. Its description says that setting it True when creating a
            ' relationship makes a workflow rule default the primary employment flag.
            With mProperty
                .Name = "IsRelationshipCreatedByAffiliateManager"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Prime
                .Caption = "Is Relationship Created By Affiliate Manager"
                .Description = "Setting this transient property during creation of a new relationship would define whether the relationship is being created by Affiliate Manager, through web. Once this property has been set to true, through AFM relationship creation mode in Web, the EXISTING_CUSTOMER_NEW_EMPLOYER_RULE would be applied to the workflow to default Primary Employment Flag for the new relationship getting created."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .DefaultValue = False

            End With
            ' This is the final property. The completed schema is then appended to Me.Schemas, the
            ' only point where this method registers anything with the collection.
            schema.Add(mProperty)

            ' Done
            Me.Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Returns property descriptors for the item type, not for the collection. It resolves the
        ''' item type through App and looks for a public static PropertyDescriptors method,
        ''' including inherited static ones through FlattenHierarchy. When the type has no such
        ''' method, TypeDescriptor.GetProperties supplies the standard descriptors for that type.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim item As System.Type
            Dim method As System.Reflection.MethodInfo

            item = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelationship))
            method = item.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(item)
            Else
                ' The method found is invoked with no instance and no arguments, so it must be a
                ' parameterless static method. Its result is cast to PropertyDescriptorCollection,
                ' so a method returning another type fails at this cast.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function


    End Class


End Namespace
