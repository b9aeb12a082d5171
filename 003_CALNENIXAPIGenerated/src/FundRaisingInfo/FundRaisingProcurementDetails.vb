' Holds a typed list of fund-raising procurement detail records on top of BusinessObjectCollection
' and describes how each record maps to the FND_PROCUREMENT_DETAIL table. InitializeClass records
' the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then builds one schema of column properties,
' related list properties and two unmapped string properties, and registers it in Schemas.
' InitializeSchema reads _ListInterface.FullName, so InitializeClass must already have set that
' field when the schema is built. The public members cast between IFundRaisingProcurementDetail
' and the base item type and hand the actual work to the base collection.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Data
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Shared

Namespace FundRaisingInfo
    ''' <summary>
    ''' A collection of Fund Raising Procurement Detail objects
    ''' </summary>
    <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Fund Raising Procurement Detail objects")>
    Public Class FundRaisingProcurementDetails
        Inherits BusinessObjectCollection
        Implements IFundRaisingProcurementDetails

        ''' <summary>
        ''' Parameterless constructor that passes straight to the base, leaving name, org and parent
        ''' at whatever the base sets.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Forwards the organisation and organisation-unit identifiers unchanged to the matching
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Forwards a collection name and owning business object to the base, so a list created
        ''' under a parent can carry its own name instead of the default set in InitializeClass.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard (SerializationInfo, StreamingContext)
        ''' signature that the Serializable attribute relies on; it hands both arguments to the base
        ''' so the base restores the stored state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Sets the identity of the collection: its name, its CALNENIX namespace, and the
        ''' interface/type pairs for the list and for each item. The types are looked up from the
        ''' interfaces at run time rather than named directly in this class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only fills in a name when none is set yet, so a name already given (for example
            ' through the Name/ParentObject constructor) is kept rather than overwritten.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingProcurementDetails"
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingProcurementDetails)
            ' The concrete list type is whatever App maps to IFundRaisingProcurementDetails;
            ' _ListInterface must be set first because it is the lookup key.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingProcurementDetail)
            ' Same lookup for the item type, keyed on IFundRaisingProcurementDetail; AddNew and
            ' PropertyDescriptors depend on this interface resolving to a concrete type.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that returns Nothing instead of throwing for an index outside the list.
        ''' With three items, indexes 0 to 2 return items, while -1 or 3 both return Nothing, so
        ''' callers must check the result.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingProcurementDetail Implements IFundRaisingProcurementDetails.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast with DirectCast, which fails with an exception if a
                    ' stored object does not implement IFundRaisingProcurementDetail.
                    Return DirectCast(MyBase.Item(nIndex), IFundRaisingProcurementDetail)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the records whose FundRaisingProcurementDetailId equals the given value by
        ''' replacing the collection's filter and then running the parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingProcurementDetailId As Long) Implements IFundRaisingProcurementDetails.Fill
            ' Reset clears any earlier filter conditions, so a previous Fill's criteria cannot
            ' combine with this one and narrow or widen the result.
            Filter.Reset()
            ' The filter takes the value as text; CStr turns an id of 42 into "42".
            Filter.Add("FundRaisingProcurementDetailId", CStr(FundRaisingProcurementDetailId))
            ' The parameterless Fill runs with the single condition just added.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing detail and returns its position, computed as Count - 1 after the base
        ''' Add. With two items already present, the new item's returned index is 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingProcurementDetail) As Integer Implements IFundRaisingProcurementDetails.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Lets the base create and add a new item, then casts it to the item interface; the result
        ''' is of the item type resolved in InitializeClass.
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingProcurementDetail Implements IFundRaisingProcurementDetails.AddNew
            Return DirectCast(MyBase.AddNew(), IFundRaisingProcurementDetail)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag explicitly before
        ''' returning it. Unlike AddNew, this method itself makes no Add call, so a caller wanting
        ''' the object in the list must add it.
        ''' </summary>
        Public Overloads Function CreateNew() As IFundRaisingProcurementDetail Implements IFundRaisingProcurementDetails.CreateNew
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return DirectCast(o, IFundRaisingProcurementDetail)
        End Function

        ''' <summary>
        ''' Typed wrapper that passes the item to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingProcurementDetail) Implements IFundRaisingProcurementDetails.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the one schema for this collection, adding every property in declaration order,
        ''' and registers it in Schemas only once all properties have been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim sch As ISchema
            sch = New Schema()
            ' The schema is named after the list interface's full name, which is why
            ' _ListInterface must already be set.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Fund Raising Procurement Detail"
            sch.TableName = "FND_PROCUREMENT_DETAIL"
            ' Properties with a ColumnName map to columns of this table; the two string properties
            ' at the end have no ColumnName.
            sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The primary key: auto-numbered, required, read-only on update, and the only property
            ' in this schema given a KeyPosition, so it is the sole key column.
            Dim fndprocureDetailId As New LongValuePropertyInfo
            With fndprocureDetailId
                .Name = "FundRaisingProcurementDetailId"
                .ColumnName = "FND_PROCUREMENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Procurement Detail Id"
                .Description = "Fund Raising Procurement Detail Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                ' Read-only on update means the key can be set when the row is inserted but is
                ' locked afterwards.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' All id columns here share the range 0 to 999999999999 (twelve nines), stored as
                ' BIGINT.
                .MinValue = CLng(0)
                .MaxValue = CLng(999999999999)
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "BIGINT"
                .IsAvailableforAdvancedSearch = True
            End With
            sch.Add(fndprocureDetailId)


            ' Required id of the parent procurement; the ProcurementInfo relationship further down
            ' matches on this property.
            Dim fndprocureId As New LongValuePropertyInfo With {
                                                                        .Name = "FundRaisingProcurementId",
                                                                        .ColumnName = "FND_PROCUREMENT_ID",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Fund Raising Procurement Id",
                                                                        .Description = "Fund Raising Procurement Id",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .MinValue = CLng(0),
                                                                        .MaxValue = CLng(999999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "BIGINT"
                                                                            }
            sch.Add(fndprocureId)

            ' Required location id; the LocationInfo relationship below matches on this property.
            Dim fndprocureloationId As New LongValuePropertyInfo With {
                                                                        .Name = "FundRaisingProcurementLocationId",
                                                                        .ColumnName = "FND_PROCUREMENT_LOCATION_ID",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "FundRaising Procurement Location Id",
                                                                        .Description = "FundRaising Procurement Location Id",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .MinValue = CLng(0),
                                                                        .MaxValue = CLng(999999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "BIGINT"
                                                                            }
            sch.Add(fndprocureloationId)

            ' Required quantity with the narrower range 0 to 9999999999 (ten nines) and the
            ' QUANTITY type reference, shared with AssignedQuantity.
            Dim unassignedqty As New LongValuePropertyInfo With {
                                                                        .Name = "UnassignedQuantity",
                                                                        .ColumnName = "UNASSIGNED_QUANTITY",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Unassigned Quantity",
                                                                        .Description = "Unassigned Quantity",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .MinValue = CLng(0),
                                                                        .MaxValue = CLng(9999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "QUANTITY"
                                                                            }
            sch.Add(unassignedqty)

            ' Required user id of the row's creator, at most 20 characters, carrying an upper-case
            ' capitalization rule.
            Dim addedBy As New StringValuePropertyInfo With {
                                                                        .Name = "AddedBy",
                                                                        .ColumnName = "ADDOPER",
                                                                        .Type = GetType(String),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Added By",
                                                                        .Description = "Added By",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .MaxLength = 20,
                                                                         .Capitalization = CapitalizationRuleEnum.UpperCase,
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "USER_ID"
                                                                            }
            sch.Add(addedBy)

            ' Required creation timestamp of the row.
            Dim addedOn As New DateValuePropertyInfo With {
                                                                        .Name = "AddedOn",
                                                                        .ColumnName = "ADDDATE",
                                                                        .Type = GetType(DateTime),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Added On",
                                                                        .Description = "Added On",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "datetime"
                                                                            }
            sch.Add(addedOn)

            ' Same length and upper-case rules as AddedBy, but not required, so a row that was
            ' never changed can leave it empty.
            Dim chgBy As New StringValuePropertyInfo With {
                                                                        .Name = "ChangedBy",
                                                                        .ColumnName = "MODOPER",
                                                                        .Type = GetType(String),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Changed By",
                                                                        .Description = "Changed By",
                                                                        .IsValueType = True,
                                                                        .MaxLength = 20,
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .Capitalization = CapitalizationRuleEnum.UpperCase,
                                                                        .TypeRef = "USER_ID"
                                                                            }
            sch.Add(chgBy)

            ' Change timestamp; like ChangedBy it is optional.
            Dim changedon As New DateValuePropertyInfo With {
                                                                        .Name = "ChangedOn",
                                                                        .ColumnName = "MODDATE",
                                                                        .Type = GetType(DateTime),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Changed On",
                                                                        .Description = "Changed On",
                                                                        .IsValueType = True,
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "datetime"
                                                                            }
            sch.Add(changedon)

            ' Required concurrency value and the only numeric property here whose range reaches
            ' into negatives: -999999999999 to 999999999999.
            Dim cnc_Id As New LongValuePropertyInfo With {
                                                                        .Name = "ConcurrencyId",
                                                                        .ColumnName = "CONCURRENCY_ID",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Concurrency Id",
                                                                        .Description = "Concurrency Id",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .MinValue = CLng(-999999999999),
                                                                        .MaxValue = CLng(999999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "CONCURRENCY_ID"
                                                                            }
            sch.Add(cnc_Id)

            ' The only Long property in this schema without IsRequired, so a detail may have no
            ' event detail; the FundRaisingEventInfo relationship below also allows zero matches.
            Dim fndEventdetailId As New LongValuePropertyInfo With {
                                                                        .Name = "FundRaisingEventDetailId",
                                                                        .ColumnName = "FND_EVENT_DETAIL_ID",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Event Detail Id",
                                                                        .Description = "Fund Raising Event Detail Id",
                                                                        .IsValueType = True,
                                                                        .MinValue = CLng(0),
                                                                        .MaxValue = CLng(999999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "BIGINT"
                                                                            }
            sch.Add(fndEventdetailId)

            ' Required quantity and the only property in this schema that declares a DefaultValue,
            ' which is 0, with the same 0 to 9999999999 range as UnassignedQuantity.
            Dim assignedqty As New LongValuePropertyInfo With {
                                                                        .Name = "AssignedQuantity",
                                                                        .ColumnName = "ASSIGNED_QUANTITY",
                                                                        .Type = GetType(Long),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Assigned Quantity",
                                                                        .Description = "Assigned Quantity",
                                                                        .IsValueType = True,
                                                                        .IsRequired = True,
                                                                        .DefaultValue = 0,
                                                                        .MinValue = CLng(0),
                                                                        .MaxValue = CLng(9999999999),
                                                                        .AccessModifier = AccessModifiers.Private,
                                                                        .TypeRef = "QUANTITY"
                                                                            }
            sch.Add(assignedqty)

            ' Histories is the only relationship in this schema of type OwnedITems; the other
            ' three are SharedItems. Its Type is the collection interface, whereas the other list
            ' properties use the item interface.
            Dim fndProcureHist As New ListPropertyInfo
            With fndProcureHist
                .Name = "Histories"
                .Type = GetType(IFundRaisingProcurementHistories)
                .PropertyType = PropertyTypeEnum.ListProperty
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingProcurementHistories)
                .Relationship.MinOccurs = 0
                ' Histories sets both MinOccurs and MaxOccurs to 0, while the three shared
                ' relationships use 0 and 1.
                .Relationship.MaxOccurs = 0
                ' Both sides of the pair name FundRaisingProcurementDetailId, linking each history
                ' to this detail's key; like every relationship here, it passes True and
                ' SetBeforeSave.
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementDetailId",
                                                    "FundRaisingProcurementDetailId", True, ValuePropogationFlags.SetBeforeSave))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedITems
                .AccessModifier = AccessModifiers.Private
            End With
            sch.Add(fndProcureHist)

            ' Links a detail to its location record through FundRaisingProcurementLocationId,
            ' allowing at most one match.
            Dim fndProcureLoc As New ListPropertyInfo
            With fndProcureLoc
                .Name = "LocationInfo"
                .Type = GetType(IFundRaisingProcurementLocation)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "LocationInfo"
                .Description = "This list property gives us Location Info"
                .IsValueType = False
                ' The target collection is the plural locations interface, while the property Type
                ' is the single-location interface.
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingProcurementLocations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementLocationId",
                                                    "FundRaisingProcurementLocationId", True, ValuePropogationFlags.SetBeforeSave))
                .Relationship.RelationshipType = RelationshipTypeEnum.SharedItems
                .AccessModifier = AccessModifiers.Private
            End With
            sch.Add(fndProcureLoc)

            ' Links a detail to its parent procurement through FundRaisingProcurementId, allowing
            ' at most one match.
            Dim fndProcureHead As New ListPropertyInfo
            With fndProcureHead
                .Name = "ProcurementInfo"
                .Type = GetType(IFundRaisingProcurement)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Procurement"
                .Description = "Procurement Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingProcurements)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementId",
                                                    "FundRaisingProcurementId", True, ValuePropogationFlags.SetBeforeSave))
                .Relationship.RelationshipType = RelationshipTypeEnum.SharedItems
                .AccessModifier = AccessModifiers.Private
            End With
            sch.Add(fndProcureHead)

            ' Links a detail to an event detail through FundRaisingEventDetailId, with at most one
            ' match; since that id is optional, zero matches are also allowed.
            Dim fndProcureEventDetail As New ListPropertyInfo
            With fndProcureEventDetail
                .Name = "FundRaisingEventInfo"
                .Type = GetType(IFundRaisingEventDetail)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Fund Raising Event Info"
                .Description = "Fund Raising Event Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId",
                                                    "FundRaisingEventDetailId", True, ValuePropogationFlags.SetBeforeSave))
                .Relationship.RelationshipType = RelationshipTypeEnum.SharedItems
                .AccessModifier = AccessModifiers.Private
            End With
            sch.Add(fndProcureEventDetail)

            ' No ColumnName is given, so this property has no column in FND_PROCUREMENT_DETAIL;
            ' its description calls it transient.
            Dim locationName As New StringValuePropertyInfo With {
                                                                        .Name = "LocationName",
                                                                        .Type = GetType(String),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Location",
                                                                        .Description = "This transient property lists the name of Location.",
                                                                        .IsValueType = True,
                                                                        .AccessModifier = AccessModifiers.Private
                                                                            }
            sch.Add(locationName)

            ' Like LocationName, this property has no ColumnName and so no column in the table.
            Dim procurementItemName As New StringValuePropertyInfo With {
                                                                        .Name = "ProcurementItemName",
                                                                        .Type = GetType(String),
                                                                        .PropertyType = PropertyTypeEnum.DataProperty,
                                                                        .Caption = "Item Name",
                                                                        .Description = "Procurement Item Name",
                                                                        .IsValueType = True,
                                                                        .AccessModifier = AccessModifiers.Private
                                                                            }
            sch.Add(procurementItemName)
            ' The schema joins Schemas only here, after all properties are in place.
            Schemas.Add(sch)
        End Sub

        ''' <summary>
        ''' Returns property descriptors for the concrete item type, letting that type supply its
        ''' own through a public static PropertyDescriptors method and otherwise using the standard
        ''' TypeDescriptor lookup.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim T As Type = App.GetAPITypeForInterface(GetType(IFundRaisingProcurementDetail))
            ' FlattenHierarchy lets GetMethod also find a public static PropertyDescriptors
            ' inherited from a base class of the item type.
            Dim MInfo As System.Reflection.MethodInfo = T.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If MInfo Is Nothing Then
                ' With no such method, the component model's default descriptors for the resolved
                ' type are returned.
                Return System.ComponentModel.TypeDescriptor.GetProperties(T)
            Else
                ' The method is static, so it is invoked with no instance and no arguments, and
                ' its result is cast to a PropertyDescriptorCollection.
                Return DirectCast(MInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
