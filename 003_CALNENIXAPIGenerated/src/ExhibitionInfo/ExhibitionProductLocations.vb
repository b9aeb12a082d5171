' Typed collection of exhibition product location records, stored in the XBT_PRODUCT_LOCATION
' table and keyed by ProductId plus Location. InitializeClass resolves the concrete list and item
' types at runtime from their interfaces, and InitializeSchema then describes every column, key
' and relationship using the list interface recorded there. Loading goes through Fill(ProductId,
' Location), which rewrites the inherited Filter and hands off to the base Fill. The remaining
' members are thin wrappers that call the base collection and cast results to
' IExhibitionProductLocation. PropertyDescriptors gives data binding the item type's own
' descriptors when that type publishes them.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core


Namespace ExhibitionInfo

    ''' <summary>
    ''' A collection of ExhibitionProductLocation objects.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of ExhibitionProductLocation objects.")> _
   Public Class ExhibitionProductLocations

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations



#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers straight to the base collection without
        ''' checking them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes a name and owning business object to the base; a non-empty name given here
        ''' survives InitializeClass, which only fills in a default when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Has the signature the runtime uses when deserializing an ISerializable object, and
        ''' leaves all restoring to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region
#Region " Initialize Class and Properties "
        Protected Overrides Sub InitializeClass()
            ' Name is read through Length, so it must not be Nothing when this runs; only an empty
            ' name is replaced by the default.
            If Name.Length = 0 Then Name = "ExhibitionProductLocations"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ExhibitionInfo
            _ListInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
            ' The list and item types come from App.GetAPITypeForInterface rather than being fixed
            ' here, so the concrete classes used are whatever the application maps to these
            ' interfaces; the CType only retypes the returned value as Type.
            _ListType = CType(App.GetAPITypeForInterface(_ListInterface), Type)
            _ItemInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
            _ItemType = CType(App.GetAPITypeForInterface(_ItemInterface), Type)
        End Sub
#End Region

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items, index
                ' 3 or -1 both give Nothing. And does not short-circuit, but both sides are plain
                ' comparisons, so evaluating both has no effect.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    ' The cast succeeds only if the stored item implements
                    ' IExhibitionProductLocation; otherwise CType raises InvalidCastException.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal Location As String) Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.Fill

            ' Reset comes first so conditions left from an earlier Fill on this same collection do
            ' not stack with the new ones; Filter is inherited state shared by every fill on this
            ' instance.
            Filter.Reset()
            ' The two conditions use the same names as the schema's key properties, ProductId (key
            ' position 1) and Location (key position 2).
            Filter.Add("ProductId", ProductId)
            Filter.Add("Location", Location)
            ' The parameterless base Fill runs only after both conditions are in place, so the
            ' order of these calls matters.
            Fill()
        End Sub

      Public Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation) As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.Add
            MyBase.Add(Item)
            ' The returned index is Count - 1 after the base Add, which is the last position when
            ' the base appends one item; adding to a two-item list then returns 2.
            Return Me.Count - 1
        End Function

       Public Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.AddNew
            ' Delegates creation to the base AddNew and only narrows the result; if the created
            ' object does not implement the item interface, the cast throws.
            Return CType(MyBase.AddNew, CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
        End Function

        Public Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.CreateNew
            Dim o As Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Unlike AddNew, this path marks the object as new itself before returning it to the
            ' caller.
            o.IsNewObjectFlag = True
            Return CType(o, CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation) Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations.Remove
            ' Delegates directly to the base Remove; any handling of an item that is not in the
            ' list is left to the base.
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim oSchema As Core.ISchema = New Core.Schema
            ' Depends on InitializeClass having already set _ListInterface; if it were still
            ' Nothing, reading FullName would throw NullReferenceException.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Exhibition Product Location"
            oSchema.TableName = "XBT_PRODUCT_LOCATION"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            Dim oProperty As Core.LongValuePropertyInfo
            oProperty = New Core.LongValuePropertyInfo()
            With oProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64) 'long
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' ProductId is the first part of the composite key, is required, and must lie
                ' between 0 and 999999999999, which is twelve nines.
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProperty)

            Dim oStringValueProperty As Core.StringValuePropertyInfo
            Dim oListProperty As Core.ListPropertyInfo

            Dim oLongValueProperty As Core.LongValuePropertyInfo

            oStringValueProperty = New Core.StringValuePropertyInfo()
            With oStringValueProperty
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Primary Facility ID"
                .Description = "This value property displays the facility customer ID."
                .IsValueType = True
                ' The maximum length comes from application runtime parameters, not a constant, so
                ' it can differ between installations; uppercase conversion and '0' padding
                ' settings are also passed to the framework.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oStringValueProperty)

            Dim oIntegerValueProperty As Core.IntegerValuePropertyInfo

            ' The instance is reused for each value property below; every With block sets a fresh
            ' object before it is added, so no settings carry over.
            oIntegerValueProperty = New Core.IntegerValuePropertyInfo()
            With oIntegerValueProperty
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the facility subcustomer ID."
                .IsValueType = True
                ' A missing sub-customer defaults to 0, and values must stay within -999 to 999.
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oIntegerValueProperty)

            Dim oDateValueProperty As Core.DateValuePropertyInfo
            Dim oBooleanValueProperty As Core.BooleanValuePropertyInfo

            oStringValueProperty = New Core.StringValuePropertyInfo()
            With oStringValueProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, but ChangedBy below is not, because a record that was never
                ' modified has no modifier.
                .IsRequired = True
                ' Both audit user columns share the USER_ID type reference, a 20-character limit
                ' and uppercase conversion.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringValueProperty)

            oDateValueProperty = New Core.DateValuePropertyInfo()
            With oDateValueProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValueProperty)

            oStringValueProperty = New Core.StringValuePropertyInfo()
            With oStringValueProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringValueProperty)

            oDateValueProperty = New Core.DateValuePropertyInfo()
            With oDateValueProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateValueProperty)

            ' The concurrency value uses the same 0 to 999999999999 range as ProductId but is not
            ' part of the key and is not required.
            oLongValueProperty = New Core.LongValuePropertyInfo()
            With oLongValueProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64) 'long
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongValueProperty)

            oStringValueProperty = New Core.StringValuePropertyInfo()
            With oStringValueProperty
                .Name = "Location"
                .ColumnName = "LOCATION"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Location"
                .Description = "This value property displays the location of the show."
                .IsValueType = True
                .IsRequired = True
                ' Location is the second key part and is read-only on update, so the composite key
                ' can be set at insert but not changed later.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                ' Location values are limited to 24 characters, and the property is mapped with
                ' the plain varchar type reference.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            oSchema.Add(oStringValueProperty)

            ' From here on the list properties have no ColumnName; they describe related
            ' collections reached through relationship pairs rather than columns of this table.
            oListProperty = New Core.ListPropertyInfo()
            With oListProperty
                .Name = "BoothRequests"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
                .PropertyType = Enumerations.PropertyTypeEnum.Collection
                .Caption = ""
                .Description = "This list property displays the booth requests."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
                .Relationship.MinOccurs = 0
                ' MinOccurs and MaxOccurs are both 0 for the two full-object child lists, while
                ' the two reference lists below use a maximum of 1.
                .Relationship.MaxOccurs = 0
                ' Each pair maps a property here to the same-named property on the target
                ' collection and is flagged Always for value propagation; both key parts are
                ' passed, so booth requests match on ProductId and Location together.
                .Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.Add(New Core.RelationshipPair("Location", "Location", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.FullObject
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oListProperty)

            oListProperty = New Core.ListPropertyInfo()
            With oListProperty
                .Name = "Booths"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
                .PropertyType = Enumerations.PropertyTypeEnum.Collection
                .Caption = ""
                .Description = "This list property displays the different booths."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Booths is linked exactly like BoothRequests, through both key columns, with a
                ' full-object relationship.
                .Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.Add(New Core.RelationshipPair("Location", "Location", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.FullObject
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oListProperty)

            oListProperty = New Core.ListPropertyInfo()
            With oListProperty
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.Collection
                .Caption = "ProductInfo"
                .Description = "This list property displasy information about the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' ProductInfo is linked on ProductId alone, so it depends only on the product and
                ' not on the location; it is a reference relationship with at most one target.
                .Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceObject
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oListProperty)

            oListProperty = New Core.ListPropertyInfo()
            With oListProperty
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.Collection
                .Caption = "CustomerInfo"
                .Description = "This list property displays information about the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The customer link maps between differently named properties:
                ' FacilityMasterCustomer to MasterCustomerId and FacilitySubCustomer to
                ' SubCustomerId; both must match to find the customer.
                .Relationship.Add(New Core.RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.Add(New Core.RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Always))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ReferenceObject
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oListProperty)

            oBooleanValueProperty = New Core.BooleanValuePropertyInfo()
            With oBooleanValueProperty
                ' No ColumnName is set for this property or FacilityName, unlike the table-backed
                ' properties above, so neither is tied to a column of XBT_PRODUCT_LOCATION by this
                ' schema.
                .Name = "IsBoothHistoryExisting"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Is Booth History Existing"
                .Description = "This transient property is TRUE if there is existing booth history."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oBooleanValueProperty)

            oStringValueProperty = New Core.StringValuePropertyInfo()
            With oStringValueProperty
                .Name = "FacilityName"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.StoredProperty
                .Caption = "Facility Name"
                .Description = "This transient property displays the facility's name."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            oSchema.Add(oStringValueProperty)

            ' The finished schema is registered only once every property and relationship has been
            ' added to it.
            Schemas.Add(oSchema)
        End Sub

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oType As System.Type
            Dim oMethod As System.Reflection.MethodInfo

            ' Uses the same interface-to-type lookup as InitializeClass, so descriptors describe
            ' whichever concrete item class the application maps in.
            oType = App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation))
            ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors
            ' declared on a base class of the item type.
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' When the item type exposes no such method, standard reflection-based descriptors
                ' from TypeDescriptor are returned instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The method is static and is invoked with no target and no arguments, so the item
                ' type's own descriptor list is returned after a cast.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
