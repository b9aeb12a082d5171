' Holds the advertising product-service records attached to an order line and defines the table
' schema those records map to. InitializeClass resolves the list and item interfaces to their
' concrete types through App.GetAPITypeForInterface. InitializeSchema then names the schema after
' the list interface, so it relies on that setup having run first. The parameterized Fill limits
' loading to one order, line and service ID before calling the base Fill. The typed accessors and
' add/remove methods wrap the untyped base collection, and PropertyDescriptors passes binding
' metadata requests on to the item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.Shared.Extensions
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations


Namespace OrderInfo

    ''' <summary>
    ''' The ListBindable and Bindable attributes mark the collection as a data source that designers
    ''' and binding controls can use.
    ''' </summary>
    <Serializable()>
    <Description("A collection of Order Det Advertising Product Service objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class OrderDetAdvertisingProductServices
        Inherits BusinessObjectCollection
        Implements IOrderDetAdvertisingProductServices

#Region "Constructors/Destructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds a collection scoped to the given organization and organization unit; the base
        ''' keeps the two IDs.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named child collection owned by ParentObject; a non-empty Name here survives
        ''' InitializeClass, which sets a default name only when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub InitializeClass()
            ' Keeps a name supplied to a constructor and falls back to the class name only when
            ' none was given.
            If Me.Name.Length = 0 Then Me.Name = "OrderDetAdvertisingProductServices"

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            _ListInterface = GetType(IOrderDetAdvertisingProductServices)
            ' The concrete list and item types come from the application's interface-to-type map,
            ' so another registered implementation replaces these classes without changes here.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderDetAdvertisingProductService)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetAdvertisingProductService Implements IOrderDetAdvertisingProductServices.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items,
                ' indexes 0 to 2 return items while -1 or 3 return Nothing. And evaluates both
                ' comparisons, which is harmless because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IOrderDetAdvertisingProductService)
                Else
                    Return Nothing
                End If

            End Get
        End Property

        ''' <summary>
        ''' OrderLineNumber is Decimal here to match the Decimal type of the ORDER_LINE_NO property
        ''' in the schema below.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal AdvertisingCustomerProductServiceId As Long)

            ' Clears earlier criteria first, so a second call does not combine its filters with
            ' those of the previous load.
            Me.Filter.Reset()

            Me.Filter.Add("AdvertisingCustomerProductServiceId", AdvertisingCustomerProductServiceId)
            Me.Filter.Add("OrderNumber", OrderNumber)
            Me.Filter.Add("OrderLineNumber", OrderLineNumber)
            ' The parameterless base Fill loads the rows that match the three criteria just added.
            Me.Fill()

        End Sub


        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the new item's index when the base
        ''' appends it at the end; for a list of two items the result is 2.
        ''' </summary>
        Public Function Add(ByVal Item As IOrderDetAdvertisingProductService) As Int32 Implements IOrderDetAdvertisingProductServices.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As IOrderDetAdvertisingProductService Implements IOrderDetAdvertisingProductServices.AddNew
            ' Calls AddNew through the BindingList(Of IBusinessObject) view of this collection, so
            ' the base binding logic creates the new item and adds it to the list, and the result
            ' is cast to the item interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IOrderDetAdvertisingProductService)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag on the result
        ''' before returning it.
        ''' </summary>
        Public Function CreateNew() As IOrderDetAdvertisingProductService Implements IOrderDetAdvertisingProductServices.CreateNew
            Dim retval As IBusinessObject = MyBase.BaseCreateNew
            retval.IsNewObjectFlag = True
            Return CType(retval, IOrderDetAdvertisingProductService)

        End Function


        Public Overloads Sub Remove(ByVal Item As IOrderDetAdvertisingProductService) Implements IOrderDetAdvertisingProductServices.Remove
            ' The cast picks the base Remove overload that takes IBusinessObject, so this method
            ' does not call itself.
            MyBase.Remove(CType(Item, Global.CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region

#Region "Schema Definition"

        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema

            ' Get the base schema object that we'll add local properties to
            oSchema = New Core.Schema

            ' Uses the list interface's full name, so _ListInterface must already be set by
            ' InitializeClass; if it were Nothing this line would throw NullReferenceException.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Order Det Advertising Product Service"
            oSchema.TableName = "ORDER_DET_ADV_PRODUCT_SERVICE"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Together with OrderNumber (KeyPosition 1) and OrderLineNumber (KeyPosition 2), this
            ' ID forms the third part of a three-column key.
            Dim propAdvertisingCustomerProductServiceId As New LongValuePropertyInfo
            With propAdvertisingCustomerProductServiceId
                .Name = "AdvertisingCustomerProductServiceId"
                .ColumnName = "ADV_CUS_PRODUCT_SERVICE_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advertising Customer Product Service ID"
                .Description = "This value property displays the advertising customer product service ID."
                .IsValueType = True
                ' Auto-numbered and public read-only, so callers cannot assign this ID; its range
                ' is 0 to 999999999999, twelve digits.
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 3
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(propAdvertisingCustomerProductServiceId)

            Dim propOrderNumber As New StringValuePropertyInfo
            With propOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' The order number is limited to ten characters and padded on the left with "0"
                ' characters, with "1" set as the padding prefix.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORDER_NO"
            End With
            oSchema.Add(propOrderNumber)

            Dim propOrderLineNumber As New DecimalValuePropertyInfo
            With propOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are allowed from -999 to 999, so negative line numbers pass the
                ' range check.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "numeric"
            End With
            oSchema.Add(propOrderLineNumber)

            Dim propShipMasterCustomerId As New StringValuePropertyInfo
            With propShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Ship-To ID"
                .Description = "This value property displays the ship-to customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The length limit comes from the runtime parameter CustomerIDLength when the
                ' schema is built, so it can differ between installations.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(propShipMasterCustomerId)

            Dim propShipSubCustomerId As New IntegerValuePropertyInfo
            With propShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the ship-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(propShipSubCustomerId)

            Dim propProductBrandName As New StringValuePropertyInfo
            With propProductBrandName
                .Name = "ProductBrandName"
                .ColumnName = "PRODUCT_BRAND_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Brand Name"
                .Description = "This value property displays the brand name."
                .IsValueType = True
                ' Brand name is the only optional data column apart from ChangedBy and ChangedOn;
                ' it does not set IsRequired.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(propProductBrandName)

            Dim propAddedBy As New StringValuePropertyInfo
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' USER_ID values are stored in uppercase and limited to 20 characters; AddedBy and
                ' ChangedBy share this rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propAddedBy)

            Dim propAddedOn As New DateValuePropertyInfo
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            oSchema.Add(propAddedOn)

            Dim propChangedBy As New StringValuePropertyInfo
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                ' ChangedBy and ChangedOn, unlike AddedBy and AddedOn, do not set IsRequired, so a
                ' record that has never been modified can leave them empty.
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propChangedBy)

            Dim propChangedOn As New DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays thhe date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            oSchema.Add(propChangedOn)

            Dim propConcurrencyId As New LongValuePropertyInfo
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The concurrency ID starts at 0 and may range from -999999999999 to
                ' +999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(propConcurrencyId)

            Dim propProductCategoryCode As New CodePropertyInfo
            With propProductCategoryCode
                .Name = "ProductCategoryCode"
                .ColumnName = "PRODUCT_CATEGORY_CODE"
                .IsValueType = True
                ' A code property rather than a data property; its value is typed as Core.AppCode
                ' and resolved with the Type and Subsystem parameters added below.
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppCode)
                .Caption = "Product Category"
                .Description = "This code property displays the Product Category code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New Core.CodeParameter("Type", "PRODUCT_CATEGORY"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS"))
            End With
            oSchema.Add(propProductCategoryCode)

            Dim propProductCategorySubcode As New CodePropertyInfo
            With propProductCategorySubcode
                .Name = "ProductCategorySubcode"
                .ColumnName = "PRODUCT_CATEGORY_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppSubcode)
                .Caption = "Sub-Category"
                .Description = "This code property displays the Product Category subcode."
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New Core.CodeParameter("Type", "PRODUCT_CATEGORY"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS"))
                ' The third parameter passes the PRODUCT_CATEGORY_CODE column name as the Code
                ' argument, so subcode values are looked up under the record's category code.
                .Parameters.Add(New Core.CodeParameter("Code", "PRODUCT_CATEGORY_CODE", True))
            End With
            oSchema.Add(propProductCategorySubcode)

            ' Registers the finished schema with the collection; properties left out of it before
            ' this call are not part of the mapping.
            Schemas.Add(oSchema)

        End Sub

#End Region

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Despite its name, collectionType holds the concrete item type mapped to
            ' IOrderDetAdvertisingProductService.
            Dim collectionType As System.Type = App.GetAPITypeForInterface(GetType(IOrderDetAdvertisingProductService))
            ' FlattenHierarchy lets the search find a public shared PropertyDescriptors method
            ' that the item type inherits, not only one it declares itself.
            Dim pInfo As System.Reflection.MethodInfo = collectionType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

            If pInfo Is Nothing Then
                ' If the item type has no such method, the standard TypeDescriptor property list
                ' for that type is returned instead.
                Return TypeDescriptor.GetProperties(collectionType)
            Else
                ' Calls the shared method with no instance and no arguments, so the item type's
                ' own ordering and filtering of properties is used for the collection.
                Return CType(pInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function


    End Class

End Namespace
