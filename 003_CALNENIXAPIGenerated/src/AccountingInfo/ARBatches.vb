' Defines a data-bound collection of IARBatch items and the schema that maps batch properties to
' table FAR_BATCH, links child lists by the batch key, and declares computed properties that have
' no column. InitializeClass stores the list and item interfaces and resolves their concrete
' classes through App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface to name
' the schema, so it depends on InitializeClass having run first. Fill narrows the collection's
' Filter to one organization, unit and batch and then calls the base load. The indexer, Add,
' AddNew, CreateNew and Remove retype base members as IARBatch, and the shared PropertyDescriptors
' resolves the item class through the same mapping.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations


Namespace AccountingInfo

    ''' <summary>
    ''' ListBindable and Bindable let Windows Forms data binding treat the collection as a bindable
    ''' list. Its items are IARBatch objects, and the schema below describes table FAR_BATCH.
    ''' </summary>
    <Serializable(),
     ListBindable(True),
     Bindable(True),
     Description("A collection of ARBatch objects.")>
    Public Class ARBatches
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AccountingInfo.IARBatches


#Region " Constructors - Partial "

        ''' <summary>
        ''' Passes no organization, unit, name or parent to the base constructor, so those values
        ''' stay at whatever the base gives them. When InitializeClass runs and finds the name
        ''' empty, it sets the name to ARBatches.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both identifiers go to the base unchanged, and nothing here checks them for Nothing
            ' or length. Fill below adds its own OrganizationId and OrganizationUnitId arguments
            ' to Filter rather than reading these values, so a caller who wants a narrowed load
            ' must still pass them to Fill.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named list under a parent business object. InitializeClass
        ''' keeps this name unless it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' The parent is typed only as IBusinessObject, so this constructor does not check what
            ' kind of object owns the list. Passing an empty Name gives the same resulting name as
            ' the parameterless constructor: ARBatches.
            MyBase.New(Name, ParentObject)
        End Sub

#End Region


#Region " Serialization "

        ''' <summary>
        ''' The runtime calls this constructor signature when it deserializes a type that implements
        ''' ISerializable. All state is handed to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Visual Basic constructors are not inherited. ARBatches therefore needs its own
            ' (SerializationInfo, StreamingContext) constructor, even though this one only
            ' forwards both arguments and reads nothing from info itself.
            MyBase.New(info, context)
        End Sub

#End Region


#Region " Object Factory Properties "

        ''' <summary>
        ''' Sets only identity fields and builds no schema. Name.Length is read directly, so Name
        ''' must already be a string, not Nothing, when this runs. Every concrete type is resolved
        ''' through App.GetAPITypeForInterface, so the classes used at run time come from that
        ''' mapping and not from ARBatches. Nothing here compares the resolved list type with
        ''' ARBatches.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced. A name passed through the Name and ParentObject
            ' constructor is kept, so the same class can appear under a parent with a different
            ' name.
            If Me.Name.Length = 0 Then
                ' The default text is the same as the class name, so a collection built without a
                ' name is identified by its class.
                Me.Name = "ARBatches"
            End If

            ' The collection belongs to the Accounting namespace of the API.
            MyBase.CALNENIXNamespace = NamespaceEnum.AccountingInfo
            ' IARBatches is the interface this class implements. The concrete type stored next is
            ' whatever App maps to that interface.
            MyBase._ListInterface = GetType(API.AccountingInfo.IARBatches)
            ' _ListInterface is assigned on the line above because this lookup reads it; swapping
            ' the two lines would resolve the list type from a Nothing interface. The concrete
            ' list class comes from App's interface-to-type mapping, not from this file.
            MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
            ' IARBatch is the type that the indexer, Add, AddNew, CreateNew and Remove below cast
            ' to or accept. If this interface changed without those signatures changing, the base
            ' could create items that the DirectCast and CType calls reject with
            ' InvalidCastException.
            MyBase._ItemInterface = GetType(API.AccountingInfo.IARBatch)
            ' Same order rule as the list type: _ItemInterface must be set before it is resolved.
            ' PropertyDescriptors below uses the same mapping for IARBatch, so both places
            ' describe the same item class.
            MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)

        End Sub

#End Region


#Region " Public Interface - Partial "

        ''' <summary>
        ''' Default makes this the indexer, so batches(0) reaches it. Shadows hides the base Item by
        ''' name rather than overriding it. Code that holds the collection typed as the base class
        ''' calls the base Item instead, with that member's own return type and range rules.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.AccountingInfo.IARBatch Implements IARBatches.Item
            Get
                ' Both bounds are checked: an out-of-range index returns Nothing rather than
                ' throwing, so callers must test the result. With 3 items, indexes 0 to 2 return a
                ' batch, and 3 or -1 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' MyBase.Item is reached only after both bounds pass, so this property never
                    ' hands the base accessor an out-of-range index. CType throws
                    ' InvalidCastException if a stored item does not implement IARBatch; it does
                    ' not turn such an item into Nothing.
                    Return CType(MyBase.Item(nIndex), API.AccountingInfo.IARBatch)
                End If

                ' Reached for any index outside 0 to Count - 1, which on an empty collection means
                ' every index, including 0.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads batches matching all three values. Filter.Reset runs first, so criteria left from
        ''' an earlier Fill on this collection do not narrow this load. The three values are the
        ''' full key declared in the schema (KeyPosition 1, 2 and 3), so this targets a single
        ''' batch.
        ''' </summary>
        Public Overridable Shadows Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String) Implements CALNENIX.API.AccountingInfo.IARBatches.Fill

            Filter.Reset()

            ' These filter keys are the same strings as the Name values of the three key property
            ' infos in InitializeSchema and the RelationshipPair names. Renaming a key property
            ' there means renaming it here as well, or this filter no longer names a schema
            ' property.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Each argument goes into Filter exactly as given. No check here rejects Nothing or an
            ' empty string, so how such a value narrows the load is decided by Filter and the base
            ' Fill.
            Filter.Add("Batch", Batch)

            ' The base Fill takes no arguments here, so the criteria reach it only through the
            ' Filter entries built above. After it returns, the collection holds whatever the base
            ' loaded for that key.
            MyBase.Fill()

        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the index of the last element. With 3
        ''' batches already present the result is 3.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IARBatch) As Integer Implements CALNENIX.API.AccountingInfo.IARBatches.Add
            ' The index returned to the caller is computed from Count after this call, not taken
            ' from anything the base Add reports.
            MyBase.Add(Item)
            ' With an empty collection before the call, Count is 1 afterwards and the method
            ' returns 0, the index of the only item.
            Return (Count - 1)
        End Function

        ''' <summary>
        ''' All creation work is done by the base AddNew, and this member only retypes its result.
        ''' Shadows hides the base member, so code that holds the collection as its base type gets
        ''' the base AddNew's untyped result instead.
        ''' </summary>
        Public Shadows Function AddNew() As API.AccountingInfo.IARBatch Implements CALNENIX.API.AccountingInfo.IARBatches.AddNew
            ' DirectCast requires the object from the base AddNew to implement IARBatch; any other
            ' type throws InvalidCastException rather than returning Nothing.
            Return DirectCast(MyBase.AddNew, API.AccountingInfo.IARBatch)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag itself before
        ''' returning, so the caller receives an object already marked new. DirectCast throws if the
        ''' created object does not implement IARBatch.
        ''' </summary>
        Public Shadows Function CreateNew() As API.AccountingInfo.IARBatch Implements CALNENIX.API.AccountingInfo.IARBatches.CreateNew
            ' BaseCreateNew is called, not the base AddNew. Whether the new object also joins this
            ' collection is decided by BaseCreateNew, not by this method.
            Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is written through the IBusinessObject interface, which is why newObject
            ' stays typed as IBusinessObject until the final cast. The flag is already set before
            ' DirectCast runs.
            newObject.IsNewObjectFlag = True
            Return DirectCast(newObject, API.AccountingInfo.IARBatch)
        End Function

        ''' <summary>
        ''' Typed entry point for the interface method. The removal itself, and what happens when
        ''' Item is Nothing or not in the collection, are left to the base Remove.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IARBatch) Implements CALNENIX.API.AccountingInfo.IARBatches.Remove
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Overridable, and in this class each call throws NotImplementedException. A caller gets a
        ''' working CurrentOpenBatch only through a class that overrides it, which is what the
        ''' exception message points to.
        ''' </summary>
        Public Overridable Function CurrentOpenBatch() As API.AccountingInfo.IARBatch Implements CALNENIX.API.AccountingInfo.IARBatches.CurrentOpenBatch
            Throw New NotImplementedException(" CurrentOpenBatch is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Like CurrentOpenBatch, this overload throws NotImplementedException unless it is
        ''' overridden.
        ''' </summary>
        Public Overridable Function CloseDirectBatches() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatches.CloseDirectBatches
            Throw New NotImplementedException(" CloseDirectBatches is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The overload that takes BatchDate is a separate member from the one without it.
        ''' Overriding one leaves the other still throwing, so a derived class must override both.
        ''' </summary>
        Public Overridable Function CloseDirectBatches(ByVal BatchDate As Date) As Boolean Implements CALNENIX.API.AccountingInfo.IARBatches.CloseDirectBatches
            Throw New NotImplementedException(" CloseDirectBatches is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        
        ''' <summary>
        ''' Throws NotImplementedException on every call unless overridden, and never returns False.
        ''' </summary>
        Public Overridable Function PostAllCompletedDeferredBatches() As Boolean Implements CALNENIX.API.AccountingInfo.IARBatches.PostAllCompletedDeferredBatches
            Throw New NotImplementedException(" PostAllCompletedDeferredBatches is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Throws NotImplementedException before Item is looked at, so even a Nothing argument
        ''' produces this exception and not a null error.
        ''' </summary>
        Public Overridable Function CanDelete(ByVal Item As IARBatch) As Boolean Implements CALNENIX.API.AccountingInfo.IARBatches.CanDelete
            Throw New NotImplementedException(" CanDelete is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region


#Region " Initialization of the Collections Schema - Partial "

        ''' <summary>
        ''' Builds one Schema object that describes every IARBatch property: column-mapped values,
        ''' code lookups, child lists and computed values. It is registered through Schemas.Add only
        ''' at the end, so the schema is not in Schemas while its properties are being added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Maps each IARBatch property to a column of table FAR_BATCH. OrganizationId,
            ' OrganizationUnitId and Batch (KeyPosition 1 to 3) form the key. Properties given no
            ' ColumnName further down are declared without a table column. Every property here is
            ' AccessModifiers.Read.
            Dim s As Core.ISchema = New Core.Schema()
            ' This reads _ListInterface, so InitializeClass must have run first. The schema is
            ' named after that interface's full name, and a Nothing interface here stops the
            ' schema before any property is added.
            s.Name = Me._ListInterface.FullName
            ' ItemCaption is the singular label for one item. TableName ties every ColumnName set
            ' below to FAR_BATCH.
            s.ItemCaption = "AR Batch"
            s.TableName = "FAR_BATCH"
            ' The database object is declared as a table, so the column-mapped properties below
            ' are read from table FAR_BATCH.
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each block follows the same pattern: create an info object, set its fields in a With
            ' block, then add it to s.PropertyInfoList. The info class matches Type throughout:
            ' StringValuePropertyInfo with String, DateValuePropertyInfo with DateTime,
            ' BooleanValuePropertyInfo with Boolean, LongValuePropertyInfo with Int64, and
            ' DecimalValuePropertyInfo with Decimal.
            Dim OrganizationIdPropertyInfo As StringValuePropertyInfo
            OrganizationIdPropertyInfo = New StringValuePropertyInfo()
            With OrganizationIdPropertyInfo
                ' Name is the IARBatch property name. Fill and every RelationshipPair below refer
                ' to this exact text.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                ' PropertyType Alpha is set on String, DateTime, Boolean, Int64 and Decimal
                ' properties alike, so it does not follow Type. Only the code properties
                ' (Individual) and the list properties (List) use other values.
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                ' IsValueType is False only on the list properties in this schema. Every other
                ' info sets it to True, including the object-typed ones near the end.
                .IsValueType = True
                .IsRequired = True
                ' Required, and not editable on insert or on update. Together with
                ' OrganizationUnitId and Batch it forms the key, and every list below matches on
                ' these property names.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Key fill priority is given to the three key columns and also to BatchDate,
                ' CCSettledFlag, Comments, ConcurrencyId, BatchTypeCode and BatchStatusCode.
                ' Having Key priority is therefore not the same as being part of the key, which is
                ' what KeyPosition marks.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' An organization ID of 9 characters is one over this MaxLength, while an
                ' 8-character ID fits.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                ' TypeRef ORG is shared with OrganizationUnitId, so both organization keys refer
                ' to the same type reference.
                .TypeRef = "ORG"
            End With
            s.PropertyInfoList.Add(OrganizationIdPropertyInfo)

            Dim OrganizationUnitIdPropertyInfo As StringValuePropertyInfo
            OrganizationUnitIdPropertyInfo = New StringValuePropertyInfo()
            With OrganizationUnitIdPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' Same rules as OrganizationId: required, key position 2, fixed on insert and
                ' update, at most 8 characters.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            s.PropertyInfoList.Add(OrganizationUnitIdPropertyInfo)

            Dim BatchPropertyInfo As StringValuePropertyInfo
            BatchPropertyInfo = New StringValuePropertyInfo()
            With BatchPropertyInfo
                .Name = "Batch"
                ' BATCH is the FAR_BATCH column that holds the batch ID, the third key part.
                .ColumnName = "BATCH"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Batch"
                .Description = "This value property displays the batch ID."
                .IsValueType = True
                .IsRequired = True
                ' Unlike the organization keys, Batch is read-only only on update. It can be given
                ' when a batch is inserted, but it is fixed after that. At most 10 characters.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' A batch ID may be up to 10 characters, two more than each organization key.
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "BATCH_ID"
                ' Batch is the only key property flagged for advanced search. Neither organization
                ' key sets this flag.
                .IsAvailableforAdvancedSearch = True
            End With
            s.PropertyInfoList.Add(BatchPropertyInfo)

            Dim BatchDatePropertyInfo As DateValuePropertyInfo
            BatchDatePropertyInfo = New DateValuePropertyInfo()
            With BatchDatePropertyInfo
                .Name = "BatchDate"
                .ColumnName = "BATCH_DATE"
                ' The type is DateTime, matching the DateValuePropertyInfo class and the midnight
                ' DateTime default set below.
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Batch Date"
                .Description = "This value property displays the batch date."
                .IsValueType = True
                .IsRequired = True
                ' BatchDate is required and loads with the key columns, though it is not part of
                ' the key (no KeyPosition).
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' The default is computed once, each time InitializeSchema runs, and stored in the
                ' property info. It is not recomputed for each new batch by this line. It uses the
                ' server's clock rather than the local machine's. Date drops the time part, so a
                ' server time of 14:35 gives that day at 00:00.
                .DefaultValue = Global.App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Read
                ' The lower-case type reference datetime is shared by BatchDate, PostDate, AddedOn
                ' and ChangedOn.
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            s.PropertyInfoList.Add(BatchDatePropertyInfo)

            Dim PostDatePropertyInfo As DateValuePropertyInfo
            PostDatePropertyInfo = New DateValuePropertyInfo()
            With PostDatePropertyInfo
                .Name = "PostDate"
                ' PostDate sets neither IsRequired nor DefaultValue, so the schema gives a new
                ' batch no post date.
                .ColumnName = "POST_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Post Date"
                .Description = "This value property displays the date the current batch is posted."
                .IsValueType = True
                ' PostDate cannot be set on insert or update through this property.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' PostDate loads at Medium priority, after the Key-priority columns such as
                ' BatchDate.
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            s.PropertyInfoList.Add(PostDatePropertyInfo)

            Dim CCSettledFlagPropertyInfo As BooleanValuePropertyInfo
            CCSettledFlagPropertyInfo = New BooleanValuePropertyInfo()
            With CCSettledFlagPropertyInfo
                .Name = "CCSettledFlag"
                ' CC_SETTLED_FLAG is not marked required. Its DefaultValue of False supplies a
                ' value when none is given.
                .ColumnName = "CC_SETTLED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Settled Credit Cards"
                .Description = "This value property allows for the setting of the CC Settled flag."
                .IsValueType = True
                ' Loaded with Key priority though it is neither required nor part of the key.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' A new batch starts with CCSettledFlag False. YES_NO is the type reference for
                ' this flag, as for PosFlag below.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.PropertyInfoList.Add(CCSettledFlagPropertyInfo)

            Dim CommentsPropertyInfo As StringValuePropertyInfo
            CommentsPropertyInfo = New StringValuePropertyInfo()
            With CommentsPropertyInfo
                .Name = "Comments"
                ' COMMENTS is mapped to the property named Comments. Its caption, set next, is
                ' Description.
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Description"
                .Description = "This value property displays any comments."
                .IsValueType = True
                ' Comments loads with the Key-priority columns even though it is the longest field
                ' here, at up to 2000 characters.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' Comments hold at most 2000 characters and, unlike the key strings, carry no
                ' capitalization rule.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Read
                ' COMMENTS_LONG is used only by this property in this schema.
                .TypeRef = "COMMENTS_LONG"
                .IsAvailableforAdvancedSearch = True
            End With
            s.PropertyInfoList.Add(CommentsPropertyInfo)

            Dim POSFlagPropertyInfo As BooleanValuePropertyInfo
            POSFlagPropertyInfo = New BooleanValuePropertyInfo()
            With POSFlagPropertyInfo
                .Name = "PosFlag"
                ' The property name is PosFlag and the column is POS_FLAG. Fill, filters and
                ' relationships would use the name PosFlag, not the local variable's spelling.
                .ColumnName = "POS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "POS"
                .Description = "This value property allows for the setting of the Point-of-Sale flag."
                ' PosFlag defaults to False. The point-of-sale state, postal code, county, city,
                ' warehouse and country that follow are all optional; none is marked required.
                .DefaultValue = False
                .IsValueType = True
                ' PosFlag loads at Medium priority, while CCSettledFlag, the other Boolean column,
                ' loads with the Key columns.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            s.PropertyInfoList.Add(POSFlagPropertyInfo)

            Dim POSStatePropertyInfo As StringValuePropertyInfo
            POSStatePropertyInfo = New StringValuePropertyInfo()
            With POSStatePropertyInfo
                .Name = "PosState"
                ' POS_STATE loads at Low priority, like the postal code that follows.
                .ColumnName = "POS_STATE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "POS State"
                .Description = "This value property displays the point-of-sale state."
                .IsValueType = True
                ' At most 6 characters, SmartCaps like the key columns. The postal code below
                ' allows 15 and has no capitalization rule.
                .MaxLength = 6
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                ' STATE_CODE is the type reference used only by this property here.
                .TypeRef = "STATE_CODE"
            End With
            s.PropertyInfoList.Add(POSStatePropertyInfo)

            Dim POSPostalCodePropertyInfo As StringValuePropertyInfo
            POSPostalCodePropertyInfo = New StringValuePropertyInfo()
            With POSPostalCodePropertyInfo
                .Name = "PosPostalCode"
                ' POS_POSTAL_CODE is optional and carries no capitalization rule, so its case is
                ' left as entered.
                .ColumnName = "POS_POSTAL_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "POS Postal"
                .Description = "This value property displays the point-of-sale postal code."
                .IsValueType = True
                .MaxLength = 15
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.Read
                ' POSTAL_CODE is the type reference for this 15-character field.
                .TypeRef = "POSTAL_CODE"
            End With
            s.PropertyInfoList.Add(POSPostalCodePropertyInfo)

            Dim AddedByPropertyInfo As StringValuePropertyInfo
            AddedByPropertyInfo = New StringValuePropertyInfo()
            With AddedByPropertyInfo
                .Name = "AddedBy"
                ' ADDOPER holds AddedBy. Its counterpart ChangedBy uses MODOPER, and both allow 20
                ' characters with TypeRef USER_ID.
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                ' None of the four audit properties sets IsReadOnly, unlike PostDate and
                ' CurrentEditingOperator, which are fixed on both insert and update.
                .IsValueType = True
                ' AddedBy is required; ChangedBy, AddedOn and ChangedOn are not. All four load at
                ' Low priority.
                .IsRequired = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            s.PropertyInfoList.Add(AddedByPropertyInfo)

            Dim AddedOnPropertyInfo As DateValuePropertyInfo
            AddedOnPropertyInfo = New DateValuePropertyInfo()
            With AddedOnPropertyInfo
                .Name = "AddedOn"
                ' ADDDATE holds AddedOn. It has no DefaultValue, unlike BatchDate, so the schema
                ' gives it no starting value.
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            s.PropertyInfoList.Add(AddedOnPropertyInfo)

            Dim ChangedByPropertyInfo As StringValuePropertyInfo
            ChangedByPropertyInfo = New StringValuePropertyInfo()
            With ChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                ' MODOPER is the column for the last modifier and mirrors ADDOPER.
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.SmartCaps
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            s.PropertyInfoList.Add(ChangedByPropertyInfo)

            Dim ChangedOnPropertyInfo As DateValuePropertyInfo
            ChangedOnPropertyInfo = New DateValuePropertyInfo()
            With ChangedOnPropertyInfo
                .Name = "ChangedOn"
                ' MODDATE mirrors ADDDATE for the last modification.
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            s.PropertyInfoList.Add(ChangedOnPropertyInfo)

            Dim ConcurrencyIdPropertyInfo As LongValuePropertyInfo
            ConcurrencyIdPropertyInfo = New LongValuePropertyInfo()
            With ConcurrencyIdPropertyInfo
                .Name = "ConcurrencyId"
                ' CONCURRENCY_ID is an Int64 column, the only Int64 property here that is mapped
                ' to a column. The other Int64 properties near the end have no ColumnName.
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' Loaded with Key priority next to the key columns, though it has no KeyPosition
                ' and is not required.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                ' The concurrency ID is limited to 0 through 999999999999, a twelve-digit ceiling.
                ' The CType calls keep both bounds Int64, matching the Int64 type declared above.
                .MinValue = CType(0, Int64)
                ' For example, 999999999999 is inside the range, while 1000000000000, with
                ' thirteen digits, is one above MaxValue.
                .MaxValue = CType(999999999999, Int64)
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.PropertyInfoList.Add(ConcurrencyIdPropertyInfo)

            Dim POSCountyPropertyInfo As StringValuePropertyInfo
            POSCountyPropertyInfo = New StringValuePropertyInfo()
            With POSCountyPropertyInfo
                .Name = "PosCounty"
                ' POS_COUNTY is optional, allows 40 characters and loads at Medium priority.
                .ColumnName = "POS_COUNTY"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "POS County"
                .Description = "This value property displays the point-of-sale county"
                .IsValueType = True
                ' County and city load at Medium priority, while the point-of-sale state and
                ' postal code above load at Low.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MaxLength = 40
                ' County and city use SmartCase, where the ID columns use SmartCaps. Both allow 40
                ' characters.
                .Capitalization = CapitalizationRuleEnum.SmartCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ADDRESS_CITY"
            End With
            s.PropertyInfoList.Add(POSCountyPropertyInfo)

            Dim POSCityPropertyInfo As StringValuePropertyInfo
            POSCityPropertyInfo = New StringValuePropertyInfo()
            With POSCityPropertyInfo
                .Name = "PosCity"
                ' POS_CITY mirrors POS_COUNTY in length, capitalization and priority.
                .ColumnName = "POS_CITY"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "POS City"
                .Description = "This value property displays the point-of-sale city."
                .IsValueType = True
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.SmartCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ADDRESS_CITY"
            End With
            s.PropertyInfoList.Add(POSCityPropertyInfo)

            Dim BatchTypeCodePropertyInfo As CodePropertyInfo
            BatchTypeCodePropertyInfo = New CodePropertyInfo()
            With BatchTypeCodePropertyInfo
                ' A code property: PropertyType is Individual, and Type is a Core class, here
                ' Core.AppCode, instead of a primitive. IsValueType is still True because it is
                ' not a list.
                .Name = "BatchTypeCode"
                .ColumnName = "BATCH_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.AppCode)
                .Caption = "Batch Type"
                .Description = "This code property displays the Batch Type code."
                ' Batch type is required and loads with the key columns. The IsDirectPostingBatch
                ' and IsDeferredPostingBatch descriptions below test this code.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Read
                ' The code list is selected by subsystem FAR and type BATCH_TYPE. BatchStatusCode
                ' below differs only in the type BATCH_STATUS. Both codes are required and load
                ' with the key columns.
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FAR", False))
                ' The two parameters pick the code list by fixed values. Their third argument is
                ' False, as for ACTIVE_FLAG below.
                .Parameters.Add(New Core.CodeParameter("Type", "BATCH_TYPE", False))
            End With
            s.PropertyInfoList.Add(BatchTypeCodePropertyInfo)

            Dim BatchStatusCodePropertyInfo As CodePropertyInfo
            BatchStatusCodePropertyInfo = New CodePropertyInfo()
            With BatchStatusCodePropertyInfo
                ' BatchStatusCode is the code whose value the IsBatchPosted and IsBatchClosed
                ' descriptions refer to.
                .Name = "BatchStatusCode"
                .ColumnName = "BATCH_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.AppCode)
                .Caption = "Batch Status"
                .Description = "This code property displays the Batch Status code."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FAR", False))
                .Parameters.Add(New Core.CodeParameter("Type", "BATCH_STATUS", False))
            End With
            s.PropertyInfoList.Add(BatchStatusCodePropertyInfo)

            Dim EditingOperatorPropertyInfo As CodePropertyInfo
            EditingOperatorPropertyInfo = New CodePropertyInfo()
            With EditingOperatorPropertyInfo
                ' EditingOperator is typed as Core.SecUser, is optional and loads at Medium
                ' priority.
                .Name = "EditingOperator"
                .ColumnName = "EDITING_OPERATOR"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.SecUser)
                .Caption = "Operator"
                .Description = "This code property displays the Editing Operator."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Read
                ' The operator lookup is narrowed by ORG_ID and ORG_UNIT_ID, passed with the flag
                ' True, and by ACTIVE_FLAG with the literal "Y", passed with False.
                ' EditingUserGroup uses the same three parameters.
                .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                ' ACTIVE_FLAG with Y is the only parameter here that narrows the lookup by a
                ' literal, not by a batch column.
                .Parameters.Add(New Core.CodeParameter("ACTIVE_FLAG", "Y", False))
            End With
            s.PropertyInfoList.Add(EditingOperatorPropertyInfo)

            Dim EditingUserGroupPropertyInfo As CodePropertyInfo
            EditingUserGroupPropertyInfo = New CodePropertyInfo()
            With EditingUserGroupPropertyInfo
                ' EditingUserGroup is typed as Core.SecUserGroup and is optional, like
                ' EditingOperator.
                .Name = "EditingUserGroup"
                .ColumnName = "EDITING_USER_GROUP"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.SecUserGroup)
                .Caption = "User Group"
                .Description = "This code property displays the Editing User Group."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                .Parameters.Add(New Core.CodeParameter("ACTIVE_FLAG", "Y", False))
            End With
            s.PropertyInfoList.Add(EditingUserGroupPropertyInfo)

            Dim POSWarehouseIDPropertyInfo As CodePropertyInfo
            POSWarehouseIDPropertyInfo = New CodePropertyInfo()
            With POSWarehouseIDPropertyInfo
                ' PosWarehouseID is typed as Core.InventoryPOSWarehouse and loads at Low priority,
                ' like the other point-of-sale properties.
                .Name = "PosWarehouseID"
                .ColumnName = "POS_WAREHOUSE_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.InventoryPOSWarehouse)
                .Caption = "POS Warehouse"
                .Description = "This code property displays the POS Warehouse ID."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.Read
                ' The warehouse lookup is narrowed by ORG_ID and ORG_UNIT_ID only.
                .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            s.PropertyInfoList.Add(POSWarehouseIDPropertyInfo)

            Dim POSCountryCodePropertyInfo As CodePropertyInfo
            POSCountryCodePropertyInfo = New CodePropertyInfo()
            With POSCountryCodePropertyInfo
                ' PosCountryCode is typed as Core.AppCountry and is the only code property with a
                ' DefaultValue.
                .Name = "PosCountryCode"
                .ColumnName = "POS_COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.AppCountry)
                .Caption = "POS Country"
                .Description = "This code property displays the POS Country code."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
                .AccessModifier = AccessModifiers.Read
                ' A new batch's POS country defaults to the code "USA".
                .DefaultValue = "USA"
            End With
            s.PropertyInfoList.Add(POSCountryCodePropertyInfo)

            Dim CurrentEditingOperatorPropertyInfo As CodePropertyInfo
            CurrentEditingOperatorPropertyInfo = New CodePropertyInfo()
            With CurrentEditingOperatorPropertyInfo
                ' CurrentEditingOperator shares the Core.SecUser type with EditingOperator but is
                ' a separate column, CURRENT_EDITING_OPERATOR.
                .Name = "CurrentEditingOperator"
                .ColumnName = "CURRENT_EDITING_OPERATOR"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Individual
                .Type = GetType(Core.SecUser)
                .Caption = "Current Operator"
                .Description = "This property will hold the operator who has currently opened the batch."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
                ' Not editable on insert or update. Unlike EditingOperator, this lookup has no
                ' ACTIVE_FLAG parameter, only org and org unit.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            s.PropertyInfoList.Add(CurrentEditingOperatorPropertyInfo)


            ' Each list below links the batch to child records through RelationshipPair entries.
            ' The first name is the batch property, the second the child property. OrganizationId,
            ' OrganizationUnitId and Batch together repeat the batch key.
            Dim DetailsListPropertyInfo As ListPropertyInfo
            ' In every list block, Type and Relationship.TargetCollectionInterface name the same
            ' collection interface. No list sets a ColumnName, because a list is reached through
            ' its relationship, not through a FAR_BATCH column.
            DetailsListPropertyInfo = New ListPropertyInfo()
            With DetailsListPropertyInfo
                .Name = "Details"
                .Type = GetType(API.AccountingInfo.IARBatchDetails)
                .PropertyType = PropertyTypeEnum.List
                ' Caption is left empty for Details and LockBoxHoldingMasters. The other lists
                ' give a caption.
                .Caption = ""
                .Description = "This list property populates all Batch Details for a given Batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARBatchDetails)
                ' MinOccurs and MaxOccurs are both 0 on every list in this schema.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' On every RelationshipPair in this schema the third argument is True and the flag
                ' is ValuePropogationFlags.Update.
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                                                                               "OrganizationId",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                                                                               "OrganizationUnitId",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))

                ' Details and OrderMasterAsyncs are the only lists here marked OwnedBy; every
                ' other list uses ParentOf.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OwnedBy
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(DetailsListPropertyInfo)

            Dim LockBoxHoldingMastersListPropertyInfo As ListPropertyInfo
            LockBoxHoldingMastersListPropertyInfo = New ListPropertyInfo()
            With LockBoxHoldingMastersListPropertyInfo
                ' The target collection comes from the LockBoxInfo namespace, outside
                ' AccountingInfo.
                .Name = "LockBoxHoldingMasters"
                .Type = GetType(API.LockBoxInfo.ILockBoxHoldingMasters)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property populates all Lock Box Holding Masters created within this Batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.LockBoxInfo.ILockBoxHoldingMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                            "OrganizationId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                            "OrganizationUnitId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                ' LockBoxHoldingMasters, BatchOrders, BatchOrderLines, BatchTransactions and
                ' BatchReceipts all match on the full three-part key.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(LockBoxHoldingMastersListPropertyInfo)

            Dim BatchOrdersListPropertyInfo As ListPropertyInfo
            BatchOrdersListPropertyInfo = New ListPropertyInfo()
            With BatchOrdersListPropertyInfo
                .Name = "BatchOrders"
                ' BatchOrders reads order masters from the OrderInfo namespace, matched on the
                ' full batch key.
                .Type = GetType(API.OrderInfo.IOrderMasters)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Orders"
                .Description = "This list property populates all orders created within this Batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                            "OrganizationId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                            "OrganizationUnitId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchOrdersListPropertyInfo)

            Dim BatchOrderLinesListPropertyInfo As ListPropertyInfo
            BatchOrderLinesListPropertyInfo = New ListPropertyInfo()
            With BatchOrderLinesListPropertyInfo
                .Name = "BatchOrderLines"
                ' BatchOrderLines reads order details from OrderInfo through the same three pairs.
                .Type = GetType(API.OrderInfo.IOrderDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Order Lines"
                .Description = "This list property displays the order details within the batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                            "OrganizationId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                            "OrganizationUnitId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchOrderLinesListPropertyInfo)

            Dim BatchTransactionsListPropertyInfo As ListPropertyInfo
            BatchTransactionsListPropertyInfo = New ListPropertyInfo()
            With BatchTransactionsListPropertyInfo
                .Name = "BatchTransactions"
                ' BatchTransactions reads IARTransactions from the AccountingInfo namespace.
                .Type = GetType(API.AccountingInfo.IARTransactions)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Transactions"
                .Description = "This list property populates all Transactions created within this Batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                            "OrganizationId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                            "OrganizationUnitId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchTransactionsListPropertyInfo)

            Dim BatchReceiptsListPropertyInfo As ListPropertyInfo
            BatchReceiptsListPropertyInfo = New ListPropertyInfo()
            With BatchReceiptsListPropertyInfo
                .Name = "BatchReceipts"
                ' BatchReceipts reads IARReceipts. BatchReceiptsWithPayorInfo, next, reaches
                ' receipts through a view list.
                .Type = GetType(API.AccountingInfo.IARReceipts)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Receipts"
                .Description = "This list property populates all receipts created within this Batch."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARReceipts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                            "OrganizationId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                            "OrganizationUnitId",
                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchReceiptsListPropertyInfo)

            Dim BatchReceiptsWithPayorInfoListPropertyInfo As ListPropertyInfo
            BatchReceiptsWithPayorInfoListPropertyInfo = New ListPropertyInfo()
            With BatchReceiptsWithPayorInfoListPropertyInfo
                .Name = "BatchReceiptsWithPayorInfo"
                ' The target is a view list interface, IARBatchReceiptViewList, not the
                ' IARReceipts collection used above.
                .Type = GetType(API.AccountingInfo.IARBatchReceiptViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Receipt Info WIth Payor"
                .Description = "This list property populates all receipts created within this Batch along with Payor information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARBatchReceiptViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This list is matched on Batch alone, with no OrganizationId or
                ' OrganizationUnitId pair. BatchOrderLinesWithBillShipInfo and
                ' OrderMasterAsyncDetailsViewList are matched the same way.
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchReceiptsWithPayorInfoListPropertyInfo)

            Dim BatchTransactionWithBillShipInfoListPropertyInfo As ListPropertyInfo
            BatchTransactionWithBillShipInfoListPropertyInfo = New ListPropertyInfo()
            With BatchTransactionWithBillShipInfoListPropertyInfo
                .Name = "BatchTransactionWithBillShipInfo"
                ' IARTransactionBillShipInfoViewList pairs transactions with bill-to and ship-to
                ' customer data, per the description.
                .Type = GetType(API.AccountingInfo.IARTransactionBillShipInfoViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Transaction With Bill and Ship Info"
                .Description = "This list property populates all transactions created within this Batch along with the Bill and Ship customer information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactionBillShipInfoViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Unlike the other view lists, this one pairs all three key properties, Batch
                ' first. The order of the pairs differs from the table lists above.
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                                               "Batch",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                                                                               "OrganizationId",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                                                                               "OrganizationUnitId",
                                                                               True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchTransactionWithBillShipInfoListPropertyInfo)

            Dim BatchOrderLinesWithBillShipInfoListPropertyInfo As ListPropertyInfo
            BatchOrderLinesWithBillShipInfoListPropertyInfo = New ListPropertyInfo()
            With BatchOrderLinesWithBillShipInfoListPropertyInfo
                .Name = "BatchOrderLinesWithBillShipInfo"
                ' IOrderDetailInfoViewList is the order-detail view with bill and ship
                ' information.
                .Type = GetType(API.OrderInfo.IOrderDetailInfoViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Order Lines With Bill Ship Info"
                .Description = "This list property populates all order details created within this Batch along with Bill and Ship Customer Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetailInfoViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                            "Batch",
                                                            True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchOrderLinesWithBillShipInfoListPropertyInfo)

            Dim OrderMasterAsyncsListPropertyInfo As ListPropertyInfo
            OrderMasterAsyncsListPropertyInfo = New ListPropertyInfo()
            With OrderMasterAsyncsListPropertyInfo
                .Name = "OrderMasterAsyncs"
                ' OrderMasterAsyncs and Details are owned lists. Its Description is empty.
                .Type = GetType(API.OrderInfo.IOrderMasterAsyncs)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Order Master Async"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasterAsyncs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("OrganizationId",
                                                            "OrganizationId",
                                                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId",
                                                            "OrganizationUnitId",
                                                            True, ValuePropogationFlags.Update))
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                            "Batch",
                                                            True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OwnedBy
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(OrderMasterAsyncsListPropertyInfo)

            Dim OrderMasterAsyncDetailsViewListListPropertyInfo As ListPropertyInfo
            OrderMasterAsyncDetailsViewListListPropertyInfo = New ListPropertyInfo()
            With OrderMasterAsyncDetailsViewListListPropertyInfo
                .Name = "OrderMasterAsyncDetailsViewList"
                ' The caption repeats the property name, and Description is empty.
                .Type = GetType(API.OrderInfo.IOrderMasterAsyncDetailsViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "OrderMasterAsyncDetailsViewList"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasterAsyncDetailsViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("Batch",
                                                          "Batch",
                                                          True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentOf
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(OrderMasterAsyncDetailsViewListListPropertyInfo)

            ' From here on no ColumnName is set, and the descriptions call these properties
            ' transient. Nothing below is mapped to a FAR_BATCH column.
            Dim BatchTypePropertyInfo As ObjectValuePropertyInfo
            ' The transient properties from here on set no DatabaseFillPriority and no IsRequired,
            ' in addition to having no ColumnName. BatchType uses ObjectValuePropertyInfo because
            ' its Type is an enumeration.
            BatchTypePropertyInfo = New ObjectValuePropertyInfo()
            With BatchTypePropertyInfo
                .Name = "BatchType"
                ' BatchType is typed by Enumerations.AccountingInfo.BatchType and BatchStatus by
                ' the BatchStatus enumeration. Both are typed forms of the two code properties
                ' above.
                .Type = GetType(Enumerations.AccountingInfo.BatchType)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Batch Type"
                .Description = "This transient property returns the Enumerated Batch Type."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchTypePropertyInfo)

            Dim BatchStatusPropertyInfo As ObjectValuePropertyInfo
            BatchStatusPropertyInfo = New ObjectValuePropertyInfo()
            With BatchStatusPropertyInfo
                .Name = "BatchStatus"
                .Type = GetType(Enumerations.AccountingInfo.BatchStatus)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Batch Status"
                .Description = "This transient property returns the Enumerated Batch Status."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(BatchStatusPropertyInfo)

            ' The Total properties hold counts as Int64 and amounts as Decimal. The captions pair
            ' them as control versus entered, for example "Number to be entered" against "Actual
            ' number entered".
            Dim TotalControlCountPropertyInfo As LongValuePropertyInfo
            ' Control counts and amounts are the totals expected for the batch, and calculated
            ' ones are the totals entered, per the captions.
            TotalControlCountPropertyInfo = New LongValuePropertyInfo()
            With TotalControlCountPropertyInfo
                .Name = "TotalControlCount"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Number to be entered"
                .Description = "This transient property displays the total control count."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalControlCountPropertyInfo)

            Dim TotalCalculatedCountPropertyInfo As LongValuePropertyInfo
            TotalCalculatedCountPropertyInfo = New LongValuePropertyInfo()
            With TotalCalculatedCountPropertyInfo
                .Name = "TotalCalculatedCount"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Actual number entered"
                .Description = "This transient property dsplays the total calculated count."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalCalculatedCountPropertyInfo)

            ' Base and Actual versions exist for control, calculated and deferred amounts, each a
            ' separate Decimal property.
            Dim TotalBaseControlAmountPropertyInfo As DecimalValuePropertyInfo
            TotalBaseControlAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalBaseControlAmountPropertyInfo
                .Name = "TotalBaseControlAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Amount to be entered"
                .Description = "This transient property displays the total base control amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalBaseControlAmountPropertyInfo)

            Dim TotalBaseCalculatedAmountPropertyInfo As DecimalValuePropertyInfo
            TotalBaseCalculatedAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalBaseCalculatedAmountPropertyInfo
                .Name = "TotalBaseCalculatedAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Actual amount entered"
                .Description = "This transient property displays the total base calculated amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalBaseCalculatedAmountPropertyInfo)

            ' TotalActualControlAmount is the Actual counterpart of TotalBaseControlAmount.
            Dim TotalActualControlAmountPropertyInfo As DecimalValuePropertyInfo
            TotalActualControlAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalActualControlAmountPropertyInfo
                .Name = "TotalActualControlAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Total Actual Control Amount"
                .Description = "This transient property displays the total actual control amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalActualControlAmountPropertyInfo)

            Dim TotalActualCalculatedAmountPropertyInfo As DecimalValuePropertyInfo
            TotalActualCalculatedAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalActualCalculatedAmountPropertyInfo
                .Name = "TotalActualCalculatedAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Total Actual Calculated Amount"
                .Description = "This transient property displays the total actual calculated amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalActualCalculatedAmountPropertyInfo)

            Dim TotalBaseDeferredAmountPropertyInfo As DecimalValuePropertyInfo
            TotalBaseDeferredAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalBaseDeferredAmountPropertyInfo
                .Name = "TotalBaseDeferredAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                ' The caption is Deferred Credit Cards although the property name speaks of a base
                ' deferred amount.
                .Caption = "Deferred Credit Cards"
                .Description = "This transient property displays the total base deferred amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalBaseDeferredAmountPropertyInfo)

            Dim TotalActualDeferredAmountPropertyInfo As DecimalValuePropertyInfo
            TotalActualDeferredAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalActualDeferredAmountPropertyInfo
                .Name = "TotalActualDeferredAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Total Actual Deferred Amount"
                .Description = "This transient property displays the total actual deferred amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalActualDeferredAmountPropertyInfo)

            ' A count difference is Int64, like the control and calculated counts.
            Dim TotalDifferenceCountPropertyInfo As LongValuePropertyInfo
            TotalDifferenceCountPropertyInfo = New LongValuePropertyInfo()
            With TotalDifferenceCountPropertyInfo
                .Name = "TotalDifferenceCount"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Difference"
                .Description = "This transient property displays the total difference count."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalDifferenceCountPropertyInfo)

            ' The amount difference is Decimal. Both differences carry the caption Difference.
            Dim TotalBaseDifferenceAmountPropertyInfo As DecimalValuePropertyInfo
            TotalBaseDifferenceAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalBaseDifferenceAmountPropertyInfo
                .Name = "TotalBaseDifferenceAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Difference"
                .Description = "This transient property displays the total base difference amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalBaseDifferenceAmountPropertyInfo)

            Dim IsBatchPostedPropertyInfo As BooleanValuePropertyInfo
            IsBatchPostedPropertyInfo = New BooleanValuePropertyInfo()
            With IsBatchPostedPropertyInfo
                ' IsBatchPosted and the Boolean properties that follow have no DefaultValue.
                ' DoesBatchBalance is the only computed Boolean with one.
                .Name = "IsBatchPosted"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Is batch posted"
                ' IsBatchPosted and IsBatchClosed are described as tests of the batch status
                ' against 'POSTED' and 'CLOSED'. The BatchType and BatchStatus enumerations above
                ' are the typed forms of the two codes.
                .Description = "This transient property checks if the Batch Status has the value of 'POSTED' and returns the result."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(IsBatchPostedPropertyInfo)

            Dim IsBatchClosedPropertyInfo As BooleanValuePropertyInfo
            IsBatchClosedPropertyInfo = New BooleanValuePropertyInfo()
            With IsBatchClosedPropertyInfo
                .Name = "IsBatchClosed"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Is batch closed"
                .Description = "This transient property checks if the Batch Status has the value of 'CLOSED' and returns the result."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(IsBatchClosedPropertyInfo)

            Dim IsDirectPostingBatchPropertyInfo As BooleanValuePropertyInfo
            IsDirectPostingBatchPropertyInfo = New BooleanValuePropertyInfo()
            With IsDirectPostingBatchPropertyInfo
                ' The four batch types named in the description for direct posting are separate
                ' from the two named for deferred posting.
                .Name = "IsDirectPostingBatch"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Is direct posting batch"
                ' Described as true for batch types 'DIRECT_POSTING', 'RAPID_DIRECT', 'EFT' and
                ' 'ECOMMERCE'. IsDeferredPostingBatch below names 'DEFERRED_POSTING' and
                ' 'RAPID_DEFERRED'.
                .Description = "This transient property checks if the Batch Type has the value of 'DIRECT_POSTING' or 'RAPID_DIRECT' or 'EFT' or 'ECOMMERCE' and returns the result."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(IsDirectPostingBatchPropertyInfo)

            Dim IsDeferredPostingBatchPropertyInfo As BooleanValuePropertyInfo
            IsDeferredPostingBatchPropertyInfo = New BooleanValuePropertyInfo()
            With IsDeferredPostingBatchPropertyInfo
                .Name = "IsDeferredPostingBatch"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Is deferred posting batch"
                .Description = "This transient property checks if the Batch Type has the value of 'DEFERRED_POSTING' or 'RAPID_DEFERRED' and returns the result."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(IsDeferredPostingBatchPropertyInfo)

            Dim TotalActualAmountDifferencePropertyInfo As DecimalValuePropertyInfo
            TotalActualAmountDifferencePropertyInfo = New DecimalValuePropertyInfo()
            With TotalActualAmountDifferencePropertyInfo
                ' The caption repeats the property name.
                .Name = "TotalActualAmountDifference"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "TotalActualAmountDifference"
                .Description = "This transient property displays the total actual amount difference."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalActualAmountDifferencePropertyInfo)

            Dim TotalDepositAmountPropertyInfo As DecimalValuePropertyInfo
            TotalDepositAmountPropertyInfo = New DecimalValuePropertyInfo()
            With TotalDepositAmountPropertyInfo
                ' TotalDepositAmount is a Decimal, like the other totals.
                .Name = "TotalDepositAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Deposit Amount"
                .Description = "This transient property displays the total deposit amount."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalDepositAmountPropertyInfo)

            Dim TotalPendingReceiptsPropertyInfo As LongValuePropertyInfo
            TotalPendingReceiptsPropertyInfo = New LongValuePropertyInfo()
            With TotalPendingReceiptsPropertyInfo
                ' TotalPendingReceipts is a count, held as Int64.
                .Name = "TotalPendingReceipts"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Pending Receipts"
                .Description = "This transient property displays the total pending receipts."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalPendingReceiptsPropertyInfo)

            Dim DoesBatchBalancePropertyInfo As BooleanValuePropertyInfo
            DoesBatchBalancePropertyInfo = New BooleanValuePropertyInfo()
            With DoesBatchBalancePropertyInfo
                ' DoesBatchBalance is the only transient property given a default value.
                .Name = "DoesBatchBalance"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Does Batch Balance"
                .Description = "This transient property checks the Control/Actual counts and Control/Actual amounts for each Receipt Type in a Batch and returns the calculated results."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                ' DoesBatchBalance defaults to False. Per its description it compares control and
                ' actual counts and amounts for each receipt type.
                .DefaultValue = False
            End With
            s.PropertyInfoList.Add(DoesBatchBalancePropertyInfo)

            Dim SpeedDonationEntryMastersPropertyInfo As ObjectValuePropertyInfo
            SpeedDonationEntryMastersPropertyInfo = New ObjectValuePropertyInfo()
            With SpeedDonationEntryMastersPropertyInfo
                .Name = "SpeedDonationEntryMasters"
                ' Exposed as an object value typed by the ISpeedDonationEntryMasters interface,
                ' not as a list property with a relationship.
                .Type = GetType(Core.ISpeedDonationEntryMasters)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = ""
                .Description = "Return SpeedDonationEntryMasters object"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(SpeedDonationEntryMastersPropertyInfo)

            Dim TotalUnprocessedAsyncReceiptsPropertyInfo As LongValuePropertyInfo
            TotalUnprocessedAsyncReceiptsPropertyInfo = New LongValuePropertyInfo()
            With TotalUnprocessedAsyncReceiptsPropertyInfo
                ' TotalUnprocessedAsyncReceipts is a count, like TotalPendingReceipts.
                .Name = "TotalUnprocessedAsyncReceipts"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Unprocessed Async Receipts"
                ' Per its description, this counts unprocessed receipts in the order detail async
                ' table.
                .Description = "This transient property displays the total unprocessed receipts in Order Detail Async table."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(TotalUnprocessedAsyncReceiptsPropertyInfo)

            Dim IsBatchOpenedInCurrentInstanceForUserPropertyInfo As BooleanValuePropertyInfo
            IsBatchOpenedInCurrentInstanceForUserPropertyInfo = New BooleanValuePropertyInfo()
            With IsBatchOpenedInCurrentInstanceForUserPropertyInfo
                ' The flag is Boolean and computed, and is not stored in FAR_BATCH.
                .Name = "IsBatchOpenedInCurrentInstanceForUser"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Is Batch Opened In Current Instance for user"
                ' Per its description, this tells whether a batch in editing mode was opened by
                ' the current accessing instance.
                .Description = "Flag to check if the batch in editing mode is opened by the current accessing instance or not"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(IsBatchOpenedInCurrentInstanceForUserPropertyInfo)


            Dim HasPermissionToOpenAndCloseBatchPropertyInfo As BooleanValuePropertyInfo
            HasPermissionToOpenAndCloseBatchPropertyInfo = New BooleanValuePropertyInfo()

            With HasPermissionToOpenAndCloseBatchPropertyInfo
                ' The permission flags are computed for the logged-in user, per the description,
                ' and are not stored.
                .Name = "HasPermissionToOpenAndCloseBatch"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Has Permission to Open and Close Batch"
                .Description = "This transient property returns true if logged in user has permission to open and close batch."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With

            s.PropertyInfoList.Add(HasPermissionToOpenAndCloseBatchPropertyInfo)

            Dim ReceiptTypeCodeListPropertyInfo As ObjectValuePropertyInfo
            ReceiptTypeCodeListPropertyInfo = New ObjectValuePropertyInfo()
            With ReceiptTypeCodeListPropertyInfo
                .Name = "ReceiptTypeCodeList"
                ' ReceiptTypeCodeList is typed as Core.ICodeList, an interface, and is exposed as
                ' an object value.
                .Type = GetType(Core.ICodeList)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "List of receipt types"
                .Description = "This transient property returns the list of receipt type codes"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(ReceiptTypeCodeListPropertyInfo)

            Dim ReceiptTypeGLCashAccountTablePropertyInfo As ObjectValuePropertyInfo
            ReceiptTypeGLCashAccountTablePropertyInfo = New ObjectValuePropertyInfo()
            With ReceiptTypeGLCashAccountTablePropertyInfo
                .Name = "ReceiptTypeGLCashAccountTable"
                ' Hashtable is a reference type, yet IsValueType is True, as on every non-list
                ' info here. The flag separates value properties from list properties, not .NET
                ' value types from reference types.
                .Type = GetType(Hashtable)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "ReceiptTypeAccountTable"
                ' Held as a Hashtable from receipt type to GL cash account information. The
                ' description marks it as a cache, not a stored value.
                .Description = "This transient property keeps the GLAccounts information for a receipt type. This is to be used as cached table."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            s.PropertyInfoList.Add(ReceiptTypeGLCashAccountTablePropertyInfo)


            Dim HasPermissionToPostBatchPropertyInfo As BooleanValuePropertyInfo
            HasPermissionToPostBatchPropertyInfo = New BooleanValuePropertyInfo()

            With HasPermissionToPostBatchPropertyInfo
                ' Caption and Description repeat the same text.
                .Name = "HasPermissionToPostBatch"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Alpha
                .Caption = "Has Permission To PostBatch"
                .Description = "Has Permission To PostBatch"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With

            s.PropertyInfoList.Add(HasPermissionToPostBatchPropertyInfo)


            ' The schema is registered only after every property has been added, so any new
            ' property must be added above this line.
            Schemas.Add(s)

        End Sub

#End Region


#Region " Shared Methods - Partial "

        ''' <summary>
        ''' Finds the item class's own Public Shared PropertyDescriptors method, including one
        ''' inherited from a base class (FlattenHierarchy), and calls it. If the class has none, the
        ''' component model's reflected properties of that class are returned instead.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Reads no instance state, so it can be called without an ARBatches object.
            Dim info As System.Reflection.MethodInfo
            Dim objectType As Type

            ' Uses the same interface-to-type mapping as InitializeClass, so both describe the
            ' same item class. If the mapping returned Nothing, the GetMethod call below would
            ' throw NullReferenceException.
            objectType = Global.App.GetAPITypeForInterface(GetType(API.AccountingInfo.IARBatch))
            ' Without BindingFlags.Instance, an instance method named PropertyDescriptors is not
            ' found. Only a public shared method on the item class or one of its base classes is
            ' returned.
            info = objectType.GetMethod("PropertyDescriptors", _
                System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.FlattenHierarchy)
            ' Without a shared PropertyDescriptors on the item class, the properties are read from
            ' the class itself through TypeDescriptor.
            If info Is Nothing Then
                ' TypeDescriptor.GetProperties(Type) returns the properties the component model
                ' reports for the class, including changes from attributes or registered
                ' description providers.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objectType)
            Else
                ' Invoke with Nothing as target and no arguments only fits a shared method with no
                ' parameters. A PropertyDescriptors with parameters would make this call throw.
                ' More than one public shared overload of that name would already make GetMethod
                ' throw.
                Return CType(info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
