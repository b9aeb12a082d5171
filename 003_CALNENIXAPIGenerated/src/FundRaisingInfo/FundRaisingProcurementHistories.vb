' Defines a bindable, serializable collection of fund raising procurement history items on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' describes each item property as a column of the FND_PROCUREMENT_HISTORY table, plus two
' zero-or-one associations. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having set that field first. Fill by id, the typed Add/AddNew/CreateNew/Remove
' and the indexer are thin typed wrappers that delegate the real work to the base collection.
#Region " Imports "

Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

#End Region

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable is paired with the deserialization constructor below, and Bindable/ListBindable
    ''' let data-binding designers treat the collection as a bindable list.
    ''' </summary>
    <Serializable(), _
     System.ComponentModel.Description("A collection of Fund Raising Procurement History objects"), _
     System.ComponentModel.Bindable(True), _
     System.ComponentModel.ListBindable(True)> _
    Public Class FundRaisingProcurementHistories
        Inherits BusinessObjectCollection
        Implements IFundRaisingProcurementHistories

#Region " Factory Methods "

#Region " New "

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the org and org-unit identifiers to the base collection unchanged.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Takes a name and a parent object; a non-empty name given here survives InitializeClass,
        ''' which only supplies a default when Name is empty.
        ''' </summary>
        Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor with the standard deserialization signature, which the Serializable
        ''' attribute calls for; it hands the stored state to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " DataPortal Initialization "

        ''' <summary>
        ''' Sets the identity the base collection works from: its name, its namespace, and the list
        ''' and item types it builds and loads.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name already supplied, such as one from the constructor that takes a name,
            ' and falls back to the class name only when none was given.
            If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingProcurementHistories"
            End If
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingProcurementHistories)
            ' Concrete types are looked up from the interfaces rather than named here, so the list
            ' and item types are whatever App maps these interfaces to.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingProcurementHistory)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing; with
        ''' three items, Item(2) returns the last one while Item(3) and Item(-1) both return
        ''' Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As IFundRaisingProcurementHistory
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return Items.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region


#Region " Public Methods "

        ''' <summary>
        ''' Loads by primary key: it replaces the filter with a single id condition and runs the
        ''' parameterless Fill, so callers don't have to build the filter themselves.
        ''' </summary>
        Public Overridable Overloads Sub Fill(FundRaisingProcurementHistoryId As Long)
            ' Clears earlier conditions so they can't combine with the id condition below and
            ' narrow or change the lookup.
            Filter.Reset()
            ' The filter takes string values, so the id is converted with CStr; for example, 42 is
            ' added as "42".
            Filter.Add("FundRaisingProcurementHistoryId", CStr(FundRaisingProcurementHistoryId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the new item's index when the base
        ''' appends at the end; adding to a collection of two items returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingProcurementHistory) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper that exposes the base AddNew result as the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingProcurementHistory
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Gets an item from BaseCreateNew and, unlike AddNew, explicitly sets IsNewObjectFlag on
        ''' it before returning it typed as the item interface.
        ''' </summary>
        Public Function CreateNew() As IFundRaisingProcurementHistory
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return obj
        End Function

        ''' <summary>
        ''' Typed wrapper so callers remove items through the item interface; removal itself is done
        ''' by the base class.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingProcurementHistory)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Shared, so it needs no instance. It resolves the concrete item type and, if that type
        ''' exposes a public static PropertyDescriptors method, including one inherited through
        ''' FlattenHierarchy, returns that method's result. Otherwise it falls back to
        ''' TypeDescriptor.GetProperties on the type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oMethod As System.Reflection.MethodInfo
            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(IFundRaisingProcurementHistory))
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' Fallback path: descriptors reflected from the concrete item type's public
                ' properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            End If
            ' Invoke takes Nothing as target and arguments because the method found is static and
            ' is called without parameters.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

#Region " Schema Definition "

        ''' <summary>
        ''' Builds one schema that maps each item property to a column, then registers it on
        ''' Schemas. Every block follows the same pattern: create the matching PropertyInfo subtype,
        ''' configure it through a CType cast, and add it to the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            oSchema = New Schema
            With oSchema
                ' Schema name comes from _ListInterface, which InitializeClass must already have
                ' set.
                .Name = _ListInterface.FullName
                .ItemCaption = "Fund Raising Procurement History"
                .TableName = "FND_PROCUREMENT_HISTORY"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

                Dim oProp As IPropertyInfo

                ' Primary key: KeyPosition 1, auto-numbered and read-only on update, so an
                ' existing row keeps its id; MinValue 0 rules out negative ids.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "FundRaisingProcurementHistoryId"
                    .ColumnName = "FND_PROCUREMENT_HISTORY_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Fund Raising Procurement History Id"
                    .Description = "Fund Raising Procurement History Id"
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "BIGINT"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(oProp)

                ' Transaction date is required; no range is set on it.
                oProp = New DateValuePropertyInfo
                With CType(oProp, DateValuePropertyInfo)
                    .Name = "TransactionDate"
                    .ColumnName = "TXN_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Transaction Date"
                    .Description = "Transaction Date"
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "datetime"
                End With
                .Add(oProp)

                ' Required quantity with only a MaxValue; unlike the id properties, no MinValue is
                ' set here.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "TransactionQuantity"
                    .ColumnName = "TXN_QTY"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Transaction Quantity"
                    .Description = "Transaction Quantity"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxValue = 9999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "QUANTITY"
                End With
                .Add(oProp)

                ' Required link to a procurement detail, with the same 0 lower bound as the key.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "FundRaisingProcurementDetailId"
                    .ColumnName = "FND_PROCUREMENT_DETAIL_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Fund Raising Procurement Detail Id"
                    .Description = "Fund Raising Procurement Detail Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "BIGINT"
                End With
                .Add(oProp)

                ' Optional free text of up to 2000 characters; it is the only string here without
                ' IsRequired.
                oProp = New StringValuePropertyInfo
                With CType(oProp, StringValuePropertyInfo)
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Comments"
                    .Description = "Comments"
                    .IsValueType = True
                    .MaxLength = 2000
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "COMMENTS_LONG"
                End With
                .Add(oProp)

                ' Required user id of at most 20 characters, with the Uppercase capitalization
                ' rule applied.
                oProp = New StringValuePropertyInfo
                With CType(oProp, StringValuePropertyInfo)
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Added By"
                    .Description = "Added By"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "USER_ID"
                End With
                .Add(oProp)

                ' AddedOn is required, like AddedBy, so both audit fields for creation must be
                ' present.
                oProp = New DateValuePropertyInfo
                With CType(oProp, DateValuePropertyInfo)
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Added On"
                    .Description = "Added On"
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "datetime"
                End With
                .Add(oProp)

                ' The change audit pair (ChangedBy, ChangedOn) is optional, while the added pair
                ' is required.
                oProp = New StringValuePropertyInfo
                With CType(oProp, StringValuePropertyInfo)
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Changed By"
                    .Description = "Changed By"
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "USER_ID"
                End With
                .Add(oProp)

                oProp = New DateValuePropertyInfo
                With CType(oProp, DateValuePropertyInfo)
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Changed On"
                    .Description = "Changed On"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "datetime"
                End With
                .Add(oProp)

                ' Concurrency id is required and, unlike the id columns, accepts negative values
                ' down to the mirrored MinValue.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Concurrency Id"
                    .Description = "Concurrency Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(oProp)

                ' Optional event master id; it is the key the FundRaisingFunctionInfo association
                ' below joins on.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "FundRaisingEventMasterId"
                    .ColumnName = "FND_EVENT_MASTER_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "Event Master Id"
                    .Description = "FundRaising Event Master Id"
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "BIGINT"
                End With
                .Add(oProp)

                ' Optional location id; it is the key the FundRaisingProcurementLocationInfo
                ' association joins on.
                oProp = New LongValuePropertyInfo
                With CType(oProp, LongValuePropertyInfo)
                    .Name = "FundRaisingProcurementLocationId"
                    .ColumnName = "FND_PROCUREMENT_LOCATION_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Varible
                    .Caption = "FundRaising Procurement Location Id"
                    .Description = "FundRaising Procurement Location Id"
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.IsPublic
                    .TypeRef = "BIGINT"
                End With
                .Add(oProp)

                ' Code-set property typed as AppCode; the Type and Subsystem parameters pick which
                ' code set supplies its values. This one is required.
                oProp = New CodePropertyInfo
                With CType(oProp, CodePropertyInfo)
                    .Name = "ProcurementTransactionCode"
                    .ColumnName = "PROCUREMENT_TXN_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeSetItem
                    .Type = GetType(AppCode)
                    .Caption = "Procurement Transaction Code"
                    .Description = "Procurement Transaction Code"
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.IsPublic
                    With .Parameters
                        .Add(New CodeParameter("Type", "PROCUREMENT_TXN", False))
                        .Add(New CodeParameter("Subsystem", "FND", False))
                    End With
                End With
                .Add(oProp)

                ' Same code-set pattern with a different Type parameter; this one is optional and,
                ' unlike the transaction code, open to advanced search.
                oProp = New CodePropertyInfo
                With CType(oProp, CodePropertyInfo)
                    .Name = "AdjustmentReasonCode"
                    .ColumnName = "ADJUSTMENT_REASON_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeSetItem
                    .Type = GetType(AppCode)
                    .Caption = "Adjustment Reason Code"
                    .Description = "Adjustment Reason Code"
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.IsPublic
                    With .Parameters
                        .Add(New CodeParameter("Type", "ADJUSTMENT_REASON_CODE", False))
                        .Add(New CodeParameter("Subsystem", "FND", False))
                    End With
                End With
                .Add(oProp)

                ' List property with no ColumnName, so it is a relation rather than a column. It
                ' is an association to at most one IFundRaisingEventMaster, matched where this
                ' item's FundRaisingEventMasterId equals the target's property of the same name.
                oProp = New ListPropertyInfo
                With CType(oProp, ListPropertyInfo)
                    .Name = "FundRaisingFunctionInfo"
                    .Type = GetType(IFundRaisingEventMaster)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "Fund Raising Function Info"
                    .Description = "Fund Raising Function Info"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventMasters)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The propagation flags combine CreateValue and UpdateDescendents with Or, so
                    ' both apply to this pair.
                    .Relationship.Add(New RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, ValuePropogationFlags.CreateValue Or ValuePropogationFlags.UpdateDescendents))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.IsPublic
                End With
                .Add(oProp)

                ' Same zero-or-one association pattern, here to a procurement location matched on
                ' FundRaisingProcurementLocationId.
                oProp = New ListPropertyInfo
                With CType(oProp, ListPropertyInfo)
                    .Name = "FundRaisingProcurementLocationInfo"
                    .Type = GetType(IFundRaisingProcurementLocation)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "Fund Raising Procurement Location Info"
                    .Description = "Fund Raising Procurement Location Info"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(IFundRaisingProcurementLocations)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("FundRaisingProcurementLocationId", "FundRaisingProcurementLocationId", True, ValuePropogationFlags.CreateValue Or ValuePropogationFlags.UpdateDescendents))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.IsPublic
                End With
                .Add(oProp)

            End With

            ' The schema takes effect only once it has been added to Schemas; the properties
            ' configured above are held on the schema object itself.
            Me.Schemas.Add(oSchema)

        End Sub

#End Region

    End Class

End Namespace
