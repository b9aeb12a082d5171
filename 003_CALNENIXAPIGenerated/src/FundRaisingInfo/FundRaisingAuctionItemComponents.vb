' Defines a data-bound collection of fund raising auction item components, each keyed by an
' auction item id and a procurement detail id. InitializeClass names the collection and resolves
' its list and item types from their interfaces through App. InitializeSchema then maps the item's
' properties to columns of FND_AUCTION_ITEM_COMPONENT and adds zero-or-one links to the owning
' auction item and procurement detail. Fill sets the inherited Filter to one composite key and
' then loads. The Add, AddNew, CreateNew, Remove and Item members hand work to
' BusinessObjectCollection while exposing the item interface. PropertyDescriptors gives binding
' code the item type's properties without needing an instance.
Imports CALNENIX.API.Core

Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Shared


Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable lets the collection go through .NET formatters, and it pairs with the
    ''' SerializationInfo constructor below. ListBindable and Bindable mark it as a list that
    ''' designers and binding code may bind to.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), _
     System.ComponentModel.Description("A collection of Fund Raising Auction Item Component objects")> _
    Public Class FundRaisingAuctionItemComponents
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents

#Region " Contructors "

        ''' <summary>
        ''' Each constructor only forwards to the matching BusinessObjectCollection constructor. The
        ''' name and item types are set later in InitializeClass, not here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a collection attached to a parent business object under the given name. A
        ''' non-empty Name here is kept, because InitializeClass only fills in the default name when
        ''' Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, _
            ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor, which the runtime calls when rebuilding a serialized
        ''' collection. Removing it would break deserialization of this Serializable type.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region

#Region " Initialize Class "

        ''' <summary>
        ''' Fixes the identity of the collection: its default name, namespace enum, and the
        ''' interface and concrete types of both the list and its items. InitializeSchema reads
        ''' _ListInterface.FullName, so _ListInterface must be set here before the schema is built,
        ''' or that read fails on Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' An explicit name, such as one given through the Name/ParentObject constructor, wins.
            ' Only an empty name falls back to the type's own name.
            If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingAuctionItemComponents"
            End If

            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

            ' Each interface is stored before App resolves it, because the concrete type is looked
            ' up from that stored interface. The item type found here is the one the base class is
            ' expected to instantiate for new items.
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Public Properties "

        ' Declare the interface to the object Item
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return items, while 3 or -1 return Nothing, so callers must check
                ' for Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Fill "

        ''' <summary>
        ''' Loads the rows matching one composite key, using the same two property names that
        ''' InitializeSchema marks as key positions 1 and 2. Reset runs first, so criteria from an
        ''' earlier call do not mix with the new pair of ids.
        ''' </summary>
        Overridable Overloads Sub Fill(ByVal FundRaisingAuctionItemId As Long, _
                ByVal FundRaisingProcurementDetailId As Long)
            Filter.Reset()
            Filter.Add("FundRaisingAuctionItemId", FundRaisingAuctionItemId)
            Filter.Add("FundRaisingProcurementDetailId", FundRaisingProcurementDetailId)
            Fill()
        End Sub

#End Region

#Region " Add (Overrides), AddNew, CreateNew "

        ' Overloads the Add Method to allow passing of the collection item type
        Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent) _
                As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents.Add

            ' The item is passed to the base as IBusinessObject. The returned index is then worked
            ' out from Count, on the basis that the item is appended. For example, adding to a
            ' two-item collection returns 2.
            MyBase.Add(CType(Item, IBusinessObject))

            Return Count - 1

        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew by name so that callers get the item interface back. The
        ''' object itself is still created by the base method.
        ''' </summary>
        Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before returning it, so
        ''' the object is treated as a new record rather than one loaded from the table.
        ''' </summary>
        Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents.CreateNew

            Dim NewObject As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            Return NewObject

        End Function

        ' Declare Remove (Overloads) method to allow specifics for the collection object type

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponents.Remove
            ' The item is cast to IBusinessObject so that the base collection's Remove does the
            ' actual removal.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the one schema for this collection. Each property pairs an API property name with
        ''' a column and sets its type, caption, required flag, default value and numeric or length
        ''' limits. The schema is registered only at the end, once every property has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim schema As CALNENIX.API.Core.ISchema

            schema = New CALNENIX.API.Core.Schema

            ' The schema takes the full name of the list interface, which is why InitializeClass
            ' must already have set _ListInterface.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Auction Item Component"
            schema.TableName = "FND_AUCTION_ITEM_COMPONENT"

            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' First part of the composite key (KeyPosition 1). It is required and held as BIGINT,
            ' with values from 0 up to MaxValue.
            Dim FundRaisingAuctionItemIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
            With FundRaisingAuctionItemIdProperty
                .Name = "FundRaisingAuctionItemId"
                .ColumnName = "FND_AUCTION_ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Fund Raising Auction Item Id"
                .Description = "Fund Raising Auction Item Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "BIGINT"
            End With
            schema.Add(FundRaisingAuctionItemIdProperty)

            ' Second part of the composite key (KeyPosition 2). Fill(Long, Long) filters on this
            ' property together with FundRaisingAuctionItemId.
            Dim FundRaisingProcurementDetailIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
            With FundRaisingProcurementDetailIdProperty
                .Name = "FundRaisingProcurementDetailId"
                .ColumnName = "FND_PROCUREMENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Fund Raising Procurement Detail Id"
                .Description = "Fund Raising Procurement Detail Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "BIGINT"
            End With
            schema.Add(FundRaisingProcurementDetailIdProperty)

            ' Required quantity that defaults to 1 when no value is supplied. Its range also
            ' allows 0, up to 9999999999.
            Dim QuantityProperty As New CALNENIX.API.Core.LongValuePropertyInfo
            With QuantityProperty
                .Name = "Quantity"
                .ColumnName = "QUANTITY"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Quantity"
                .Description = "Quantity"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "QUANTITY"
            End With
            schema.Add(QuantityProperty)

            ' The three Boolean flags have the same shape: each defaults to False and uses the
            ' YES_NO type reference. None of them is marked required.
            Dim TangibleFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With TangibleFlagProperty
                .Name = "TangibleFlag"
                .ColumnName = "TANGIBLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Tangible"
                .Description = "Tangible"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            schema.Add(TangibleFlagProperty)

            Dim CertificateFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With CertificateFlagProperty
                .Name = "CertificateFlag"
                .ColumnName = "CERTIFICATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Certificate"
                .Description = "Certificate"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            schema.Add(CertificateFlagProperty)

            Dim CreateCertificateFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With CreateCertificateFlagProperty
                .Name = "CreateCertificateFlag"
                .ColumnName = "CREATE_CERTIFICATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Create Certificate"
                .Description = "Create Certificate"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            schema.Add(CreateCertificateFlagProperty)

            ' ImageUrl allows up to 8000 characters, while Comments below is capped at 255. These
            ' limits are separate, so changing one does not affect the other.
            Dim ImageUrlProperty As New CALNENIX.API.Core.StringValuePropertyInfo
            With ImageUrlProperty
                .Name = "ImageUrl"
                .ColumnName = "IMAGE_URL"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Image Url"
                .Description = "Image Url"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "varchar"
            End With
            schema.Add(ImageUrlProperty)

            Dim CommentsProperty As New CALNENIX.API.Core.StringValuePropertyInfo
            With CommentsProperty
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "LONG_DESCRIPTION"
            End With
            schema.Add(CommentsProperty)

            ' AddedBy is required and ChangedBy is not, and both are limited to 20 characters.
            ' Both are set to uppercase by their Capitalization rule.
            Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
            With AddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "USER_ID"
            End With
            schema.Add(AddedByProperty)

            Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                ' Date.Today is read once, when InitializeSchema runs. The default is therefore
                ' the date the schema was built, not the date a given record is created. A schema
                ' built before midnight still supplies the earlier date after midnight.
                .DefaultValue = Date.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"
            End With
            schema.Add(AddedOnProperty)

            Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "USER_ID"
            End With
            schema.Add(ChangedByProperty)

            ' ChangedOn has no default value, unlike AddedOn, so it starts empty on new items.
            Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"
            End With
            schema.Add(ChangedOnProperty)

            ' Required value that starts at 0. Unlike the key columns, its allowed range also
            ' covers negative values of the same size.
            Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(ConcurrencyIdProperty)

            ' ** FundRaisingAuctionItemInfo
            Dim FundRaisingAuctionItemInfoProperty As New CALNENIX.API.Core.ListPropertyInfo
            ' Not a column but a DataList link to the owning auction item, typed by
            ' IFundRaisingAuctionItem and resolved through the IFundRaisingAuctionItems
            ' collection. MinOccurs 0 and MaxOccurs 1 mean a component has at most one linked
            ' auction item, and it may have none.
            With FundRaisingAuctionItemInfoProperty
                .Name = "FundRaisingAuctionItemInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem)

                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataList
                .Caption = "FundRaising Auction Item Info"
                .Description = "FundRaising Auction Item Info"
                .IsValueType = False
                ' Relationship specification
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Joins on FundRaisingAuctionItemId, which has the same name on both sides.
                ' FromSourceToTarget sets the direction in which the key value is passed between
                ' the related objects.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingAuctionItemId", "FundRaisingAuctionItemId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromSourceToTarget))

                ' The link is declared as Composition rather than a plain reference.
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
            End With
            schema.Add(FundRaisingAuctionItemInfoProperty)

            ' ** FundRaisingProcurementDetailInfo
            Dim FundRaisingProcurementDetailInfoProperty As New CALNENIX.API.Core.ListPropertyInfo
            ' Mirrors the auction item link for the procurement detail. It holds zero or one
            ' IFundRaisingProcurementDetail, joined on FundRaisingProcurementDetailId and also
            ' declared as Composition.
            With FundRaisingProcurementDetailInfoProperty
                .Name = "FundRaisingProcurementDetailInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail)

                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataList
                .Caption = "FundRaising Procurement Detail Info"
                .Description = "FundRaising Procurement Detail Info"
                .IsValueType = False
                ' Relationship specification
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetails)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingProcurementDetailId", "FundRaisingProcurementDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.FromSourceToTarget))

                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Full
            End With
            schema.Add(FundRaisingProcurementDetailInfoProperty)

            ' The schema is added to Schemas only after it is complete, so properties set after
            ' this call would not be part of the registered schema.
            Me.Schemas.Add(schema)

        End Sub

#End Region

#Region " PropertyDescriptors "

        ''' <summary>
        ''' Shared, so designers and binding code can get item properties without a collection or
        ''' item instance. If the concrete item type has a public static PropertyDescriptors method,
        ''' including one inherited through FlattenHierarchy, that method supplies the result.
        ''' Otherwise TypeDescriptor reflects over the type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent))
            Dim method As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)

            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' Nothing is passed as the target because the method found is static, and Nothing
                ' is passed as the argument list because it takes no parameters.
                Return method.Invoke(Nothing, Nothing)
            End If
        End Function


#End Region

    End Class


End Namespace
