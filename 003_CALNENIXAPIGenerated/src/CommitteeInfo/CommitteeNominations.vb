' Holds a typed list of committee nomination records on top of a generic business-object
' collection and describes how each record maps to the COM_NOMINATION table. InitializeClass
' stores the list and item interfaces and resolves each to a concrete API type through App.
' InitializeSchema then builds one schema row from those fields: keys, value columns, code
' lookups, customer and committee associations, and two properties with no column. The typed
' members (indexer, Fill by id, Add, AddNew, CreateNew, Remove) cast to ICommitteeNomination
' around the inherited collection operations. The shared PropertyDescriptors gives binding code
' the item's properties without needing an instance.
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.CommitteeInfo

Namespace CommitteeInfo

    ''' <summary>
    ''' Serializable works together with the (info, context) constructor below, which runtime
    ''' serialization calls to rebuild the collection. The two Bindable attributes mark the class as
    ''' a list source for component-model data binding.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of CommitteeNomination objects.")>
    Public Class CommitteeNominations
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CommitteeInfo.ICommitteeNominations

#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of this object.
        ''' </summary>
        Public Sub New()
            ' The default constructor adds nothing of its own, so the Name default and the type
            ' fields are set only by InitializeClass.
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and organization-unit identifiers straight to the base
            ' constructor and supplies no default name.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a new instance of this object with the specified default name and object context.
        ''' </summary>
        ''' <param name="Name">The default name to use for this object.</param>
        ''' <param name="ParentObject">The parent object instance that is used to establish object context.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' Name and ParentObject go to the base unchanged. InitializeClass keeps any non-empty
            ' Name, so a name given here is not replaced by the default.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Re-constitutes this object from serialized form.
        ''' </summary>
        ''' <param name="info">The <see cref="SerializationInfo"></see></param>
        ''' <param name="context">The <see cref="StreamingContext"></see></param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Serialization requires this constructor signature. It must forward to the base so
            ' that state saved by the base class is restored; without it deserializing this type
            ' would fail.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Fills the type fields that the rest of the class reads. InitializeSchema uses
        ''' _ListInterface for the schema row name, so that field must already be set when the
        ''' schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            'Initialize the class's type reference information
            If Name.Length = 0 Then
                ' The fallback name is used only when Name is empty, so an explicitly supplied
                ' name is not overwritten.
                Name = "CommitteeNominations"
            End If
            CALNENIXNamespace = NamespaceEnum.CommitteeInfo
            _ListInterface = GetType(ICommitteeNominations)
            ' The list interface is assigned on the line above and then resolved to the concrete
            ' list type. Swapping the two lines would resolve a field that has not been set yet.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICommitteeNomination)
            ' The item type is resolved the same way. PropertyDescriptors below repeats this
            ' lookup on its own because it is shared and cannot read instance fields.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Object Model"

        ''' <summary>
        ''' Returns a reference to the indexed ICommitteeNomination object in this collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICommitteeNomination Implements CALNENIX.API.CommitteeInfo.ICommitteeNominations.Item
            Get
                ' Checks the index against Items.Count before reading. With three items, indexes 0
                ' to 2 return an item, while -1 or 3 return Nothing rather than throwing. Because
                ' And does not short-circuit, both comparisons are always evaluated; each is only
                ' an integer test, so that is harmless.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    ' The base indexer returns an untyped element, and the cast presents it
                    ' through the nomination interface required by ICommitteeNominations.Item.
                    Return CType(MyBase.Item(nIndex), ICommitteeNomination)
                Else
                    ' Callers must test for Nothing, because an out-of-range index does not raise
                    ' an error here.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Retrieves a collection of ICommitteeNomination objects 
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CommitteeNominationId As Long)
            ' Clears earlier criteria first, so conditions from a previous fill or search are not
            ' combined with the id condition added next.
            Filter.Reset()
            ' The filter takes text, so the numeric id is converted with CStr; for example 42
            ' becomes "42". The field name must match the schema property CommitteeNominationId
            ' defined below.
            Filter.Add("CommitteeNominationId", CStr(CommitteeNominationId))
            ' Calls the parameterless Fill that this class inherits, which runs with the filter
            ' just set. That leaves only the nomination with this id as the criterion.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds a new ICommitteeNomination to this collection.
        ''' </summary>
        ''' <param name="Item">An instance of an ICommitteeNomination object.</param>
        ''' <returns>The ordinal value indicating the index position where the item was added.</returns>
        Public Function Add(ByVal Item As ICommitteeNomination) As Integer
            ' Delegates the insertion to the base Add, which accepts the item through its general
            ' element type.
            MyBase.Add(Item)
            ' Reports Count - 1, the last index after the call. With four items before the add, it
            ' returns 4. The value assumes the base appended the item at the end.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates and adds a new item to this collection.
        ''' </summary>
        Public Shadows Function AddNew() As ICommitteeNomination
            ' Shadows hides the base AddNew only when the call goes through this type. A caller
            ' holding a base-class reference still gets the untyped base version.
            Return CType(MyBase.AddNew(), ICommitteeNomination)
        End Function

        ''' <summary>
        ''' Creates but does not add a new item to this collection.
        ''' </summary>
        Public Shadows Function CreateNew() As ICommitteeNomination
            Dim bo As IBusinessObject
            ' BaseCreateNew builds an item of the collection's item type without putting it into
            ' the list, unlike AddNew above.
            bo = MyBase.BaseCreateNew()
            ' Sets IsNewObjectFlag on the detached object so it is marked as new. The caller can
            ' then fill it in and pass it to Add.
            bo.IsNewObjectFlag = True
            ' The object is created as IBusinessObject and cast to the nomination interface. The
            ' cast succeeds only if the resolved item type implements ICommitteeNomination.
            Return CType(bo, ICommitteeNomination)
        End Function

        ''' <summary>
        ''' Removes an ICommitteeNomination object from this collection.
        ''' </summary>
        ''' <param name="Item">A reference to the ICommitteeNomination to remove.</param>
        Public Overloads Sub Remove(ByVal Item As ICommitteeNomination)
            ' A typed overload that forwards to the base Remove. It lets callers pass the
            ' interface type without casting.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Dynamic Schema Generation"
        ''' <summary>
        ''' Initializes the schema table with information about this type.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            'Initialize the Schema Table row for this object type
            Dim Row As ISchema = New Schema
            ' The schema row is keyed by the list interface's full name, so this depends on
            ' InitializeClass having set _ListInterface. Without it, this line would fail on a
            ' null reference.
            Row.Name = _ListInterface.FullName
            Row.ItemCaption = "Committee Nomination"
            ' Every property below with a ColumnName refers to a column of this table. Properties
            ' without one are defined only on the object.
            Row.TableName = "COM_NOMINATION"
            Row.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' These locals are reused for many entries. Each use starts with a fresh New, so
            ' settings from one property never carry over into the next one added to Row.
            Dim value As StringValuePropertyInfo
            Dim valDate As DateValuePropertyInfo
            Dim code As CodePropertyInfo
            Dim listp As ListPropertyInfo
            Dim objp As ObjectValuePropertyInfo

            Dim vlng As LongValuePropertyInfo
            Dim vint As IntegerValuePropertyInfo


            ' The primary key. It is auto-numbered, required, and read-only on both insert and
            ' update, so the application never writes it. KeyPosition 1 makes it the first and
            ' only key part in this row.
            vlng = New LongValuePropertyInfo
            With vlng
                .Name = "CommitteeNominationId"
                .ColumnName = "COM_NOMINATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Nomination ID"
                .Description = "This value property displays the committee nomination ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                ' The range 0 to 999999999999 (twelve nines) is also used for ConcurrencyId below.
                ' Both are typed Long because the upper bound does not fit in an Integer.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Row.Add(vlng)

            ' The committee side of the nomination is a customer id plus a sub id. Later the pair
            ' is used as the join to Customers and to the committee lists.
            value = New StringValuePropertyInfo
            With value
                .Name = "CommitteeMasterCustomer"
                .ColumnName = "COMMITTEE_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Committee"
                .Description = "This value property displays the committee customer ID."
                .IsValueType = True
                .IsRequired = True
                ' Writable on insert but read-only on update, so a saved nomination cannot be
                ' moved to another committee. CommitteeSubCustomer below follows the same rule.
                .IsReadOnly.OnUpdate = True
                ' The maximum length comes from the runtime parameters rather than a fixed number,
                ' so every customer-id column here follows the configured id length. The uppercase
                ' and left "0" padding settings are shared by all customer-id properties in this
                ' row.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Row.Add(value)

            ' Sub ids are Integer values from 0 to 999. The same range applies to every
            ' *SubCustomer property in this row.
            vint = New IntegerValuePropertyInfo
            With vint
                .Name = "CommitteeSubCustomer"
                .ColumnName = "COMMITTEE_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the committee subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Row.Add(vint)

            ' The member customer is required like the committee customer. Unlike the committee
            ' pair, it has no IsReadOnly.OnUpdate, so the nominated member can be changed after
            ' saving.
            value = New StringValuePropertyInfo
            With value
                .Name = "MemberMasterCustomer"
                .ColumnName = "MEMBER_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Member ID"
                .Description = "This value property displays the member customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Row.Add(value)

            vint = New IntegerValuePropertyInfo
            With vint
                .Name = "MemberSubCustomer"
                .ColumnName = "MEMBER_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the member subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Row.Add(vint)

            ' The term dates are neither required nor range-limited, and nothing here enforces
            ' that the end date falls after the begin date.
            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "TermBeginDate"
                .ColumnName = "TERM_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Term Begin"
                .Description = "This value property displays the term's begin date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "TermEndDate"
                .ColumnName = "TERM_END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Term End"
                .Description = "This value property displays the term's end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            ' The suggested-by pair is optional, so a nomination can be saved without a suggester.
            ' The nominated-by and representing pairs below are optional in the same way.
            value = New StringValuePropertyInfo
            With value
                .Name = "SuggestedByMasterCustomer"
                .ColumnName = "SUGGESTED_BY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Suggested by"
                .Description = "This value property displays the customer ID of the person who made the suggestion."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Row.Add(value)

            vint = New IntegerValuePropertyInfo
            With vint
                .Name = "SuggestedBySubCustomer"
                .ColumnName = "SUGGESTED_BY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID of the person who made the suggestion."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Row.Add(vint)

            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "SuggestedDate"
                .ColumnName = "SUGGESTED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Suggested on"
                .Description = "This value property displays the date the suggestion was made."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            ' The nominated-by customer uses the same id rules as the other customer pairs. Its
            ' Description text reads like that of the member.
            value = New StringValuePropertyInfo
            With value
                .Name = "NominatedByMasterCustomer"
                .ColumnName = "NOMINATED_BY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Nominated by"
                .Description = "This value property displays the nominated customer's ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Row.Add(value)

            vint = New IntegerValuePropertyInfo
            With vint
                .Name = "NominatedBySubCustomer"
                .ColumnName = "NOMINATED_BY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the nominated person's subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Row.Add(vint)

            value = New StringValuePropertyInfo
            With value
                .Name = "RepresentingMasterCustomer"
                .ColumnName = "REPRESENTING_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Representing"
                .Description = "This value property displays the representing customer ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Row.Add(value)

            vint = New IntegerValuePropertyInfo
            With vint
                .Name = "RepresentingSubCustomer"
                .ColumnName = "REPRESENTING_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the representing subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Row.Add(vint)

            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "NominatedDate"
                .ColumnName = "NOMINATED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Nominated on"
                .Description = "This value property displays the date of the nomination."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "AppointedDate"
                .ColumnName = "APPOINTED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Appointed on"
                .Description = "This value property displays the appointment date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            ' Free-text comments of up to 2000 characters. Unlike the id strings, no
            ' capitalization or padding rule is applied.
            value = New StringValuePropertyInfo
            With value
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            Row.Add(value)

            ' The audit user is required and stored uppercase in at most 20 characters. ChangedBy
            ' below has the same format but is optional, since a record that was never modified
            ' has no modifier.
            value = New StringValuePropertyInfo
            With value
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Row.Add(value)

            ' AddedOn, ChangedOn and the other dates here all share the "datetime" type reference
            ' and set no range.
            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            value = New StringValuePropertyInfo
            With value
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Row.Add(value)

            valDate = New DateValuePropertyInfo
            With valDate
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Row.Add(valDate)

            ' Stored in CONCURRENCY_ID alongside the audit columns. It is not required and not
            ' read-only, unlike the primary key.
            vlng = New LongValuePropertyInfo
            With vlng
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Row.Add(vlng)

            ' A required code property whose allowed values are selected by the literal parameters
            ' Subsystem "COM" and Type "POSITION".
            code = New CodePropertyInfo
            With code
                .Name = "PositionCode"
                .ColumnName = "POSITION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(AppCode)
                .Caption = "Position"
                .Description = "Position Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))
                .Parameters.Add(New CodeParameter("Type", "POSITION", False))
            End With
            Row.Add(code)

            ' The sub-position uses the same Subsystem and Type as PositionCode and adds a Code
            ' parameter. That parameter's value is the POSITION_CODE column name and is the only
            ' one with the third argument True. The sub-codes on offer therefore follow the chosen
            ' position code.
            code = New CodePropertyInfo
            With code
                .Name = "PositionSubCode"
                .ColumnName = "POSITION_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(AppSubcode)
                .Caption = "Sub-Position"
                .Description = "PositionSubCode"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))
                .Parameters.Add(New CodeParameter("Type", "POSITION", False))
                ' This parameter ties the sub-code to the column declared by PositionCode.
                ' Renaming that ColumnName would require changing this value too.
                .Parameters.Add(New CodeParameter("Code", "POSITION_CODE", True))
            End With
            Row.Add(code)

            ' Required, and the only property in this row marked for advanced search. Its
            ' parameters are listed as Type then Subsystem, the reverse order of the position
            ' entries.
            code = New CodePropertyInfo
            With code
                .Name = "NominationCode"
                .ColumnName = "NOMINATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(AppCode)
                .Caption = "Nomination"
                .Description = "Nomination"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "NOMINATION", False))
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))
            End With
            Row.Add(code)

            ' An association to at most one customer (MinOccurs 0, MaxOccurs 1). It joins
            ' CommitteeMasterCustomer to MasterCustomerId and CommitteeSubCustomer to
            ' SubCustomerId, so both key parts must match. The four customer associations below
            ' repeat this shape with their own field pairs.
            listp = New ListPropertyInfo
            With listp
                .Name = "CommitteeCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Committee Customer"
                .Description = "This list property displays customer information for the committee."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("CommitteeMasterCustomer", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("CommitteeSubCustomer", "SubCustomerId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Resolves the member customer from the MemberMasterCustomer and MemberSubCustomer
            ' pair. Since that pair is updatable, the associated customer changes when the member
            ' does.
            listp = New ListPropertyInfo
            With listp
                .Name = "MemberCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Member Customer"
                .Description = "This list property displays customer information for the members."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MemberMasterCustomer", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("MemberSubCustomer", "SubCustomerId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Joined on the optional suggested-by pair. When those fields are empty, MinOccurs 0
            ' allows no customer to be found.
            listp = New ListPropertyInfo
            With listp
                .Name = "SuggestedByCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Suggested By Customer"
                .Description = "This list property displays customer information for the 'suggested by' customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SuggestedByMasterCustomer", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("SuggestedBySubCustomer", "SubCustomerId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Joined on NominatedByMasterCustomer and NominatedBySubCustomer. Its Description
            ' speaks of the nominatee even though the fields are the nominated-by pair.
            listp = New ListPropertyInfo
            With listp
                .Name = "NominatedByCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Nominated By Customer"
                .Description = "This list property displays customer information for the nominatee."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("NominatedByMasterCustomer", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("NominatedBySubCustomer", "SubCustomerId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Joined on the optional representing pair, with the same zero-or-one bound as the
            ' other customer associations.
            listp = New ListPropertyInfo
            With listp
                .Name = "RepresentingCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Representing Customer"
                .Description = "This list property displays customer information for the representing customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("RepresentingMasterCustomer", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("RepresentingSubCustomer", "SubCustomerId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' MaxOccurs is 0 here, compared with 1 for the customer associations, and the join
            ' pairs use the same field names on both sides. This links the nomination to
            ' structure-master rows for the same committee.
            listp = New ListPropertyInfo
            With listp
                .Name = "CommitteeStructureMasters"
                .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Committee Structure Masters"
                .Description = "This list property displays the committee structure masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True))
                .Relationship.Add(New RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Joins members on the same committee key pair. These are the only relationship pairs
            ' that carry ValuePropogationFlags.FromParentListToList, which none of the other
            ' associations set.
            listp = New ListPropertyInfo
            With listp
                .Name = "CommitteeMembers"
                .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Committee Members"
                .Description = "This list property displays the committee members."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True, ValuePropogationFlags.FromParentListToList))
                .Relationship.Add(New RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True, ValuePropogationFlags.FromParentListToList))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(listp)

            ' Has no ColumnName, so nothing maps it to COM_NOMINATION. The description calls it
            ' transient.
            value = New StringValuePropertyInfo
            With value
                .Name = "NomineeLabelName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Nominee Label Name"
                .Description = "This transient property displays the nominee's label name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(value)

            ' An object-valued property of type CommitteeNominationStatus with no column, declared
            ' as a value type. Like NomineeLabelName, it exists only on the object.
            objp = New ObjectValuePropertyInfo
            With objp
                .Name = "Status"
                .Type = GetType(CommitteeNominationStatus)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Nomination Status"
                .Description = "This transient property displays the status of the nominee."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Row.Add(objp)

            'this must always be the last statment
            Schemas.Add(Row)
        End Sub
#End Region

        ''' <summary>
        ''' Returns the property descriptors of the item type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo
            ' Shared, so this cannot read _ItemType and resolves the item type again through App.
            ' This gives binding code the descriptors without creating a collection.
            Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(ICommitteeNomination))
            ' Looks for a public static PropertyDescriptors method on the item type.
            ' FlattenHierarchy also finds a public static method that the item type inherits from
            ' a base class.
            mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' If the item type has no such method, this falls back to the standard
                ' component-model descriptors built by reflection over the item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' The method is static, so Invoke takes Nothing as the target and Nothing for
            ' arguments. The result is cast to PropertyDescriptorCollection, so the found method
            ' must return that type or the cast fails.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class


End Namespace
