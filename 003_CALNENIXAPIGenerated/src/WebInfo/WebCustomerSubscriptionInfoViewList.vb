' Presents rows of the database view WEB_CUS_SUBSCRIPTION_INFO_VW, one per order line, as a typed,
' bindable list of subscription-info items built on BusinessObjectCollection. InitializeClass
' names the list and resolves the concrete list and item types from their interfaces through App.
' InitializeSchema reads the _ListInterface that only InitializeClass assigns here, so it relies
' on InitializeClass having run first. It then registers the column map for the view.
' Fill(OrderNumber, OrderLineNumber) replaces the shared Filter with the two key values and hands
' loading to the base Fill, while the typed members cast base results to the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo
    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, and the binding attributes
    ''' let designers and grids bind to the list and to its items.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of Web Customer Subscription Info View objects"), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
    Public Class WebCustomerSubscriptionInfoViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList
        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class and to the overrides
        ''' below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit to the base, which keeps them for the
        ''' list.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes a list name and an owning business object to the base.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Standard deserialization constructor signature; it only forwards to the base, which
        ''' restores the state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The name is defaulted only when empty, so a name already assigned is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Whenever possible, the name of the list should be identical to the APIName
            If Name.Length = 0 Then Name = "WebCustomerSubscriptionInfoViewList"
            ' Set the NamespaceEnum
            CALNENIXNamespace = NamespaceEnum.WebInfo
            ' Assign the list and item interfaces
            _ListInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList)
            ' The concrete list type comes from App's interface-to-type mapping, not from this
            ' class, so the list's runtime type follows that mapping.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView)
            ' The item type is resolved the same way, and the base can build items of that type
            ' from the interface alone.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer over the base items that returns Nothing instead of throwing for an index
        ''' outside the list.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList.Item
            Get
                ' With three items, indexes 0, 1 and 2 pass, while -1 or 3 fall through to
                ' Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' CType throws if the stored object does not implement the item interface.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ' Do the native loading of data
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
            ' Clears any criteria left from an earlier fill, so the new order and line values do
            ' not combine with old ones.
            Filter.Reset()
            ' The filter names match the property names of key positions 1 and 2 in
            ' InitializeSchema, not the column names ORDER_NO and ORDER_LINE_NO.
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", OrderLineNumber)

            ' The parameterless base Fill does the loading with the filter just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds a typed item and reports its position as Count - 1 after the add.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView) As Integer Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList.Add
            MyBase.Add(Item)
            ' If the list held three items, Count is 4 after the add and the returned index is 3.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper that casts whatever the base AddNew returns to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView)
        End Function
        ''' <summary>
        ''' Unlike Add, this method puts nothing into the list itself; it takes the object from
        ''' BaseCreateNew and sets IsNewObjectFlag on it before casting.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList.CreateNew
            Dim NewItem As IBusinessObject
            NewItem = BaseCreateNew()
            NewItem.IsNewObjectFlag = True
            Return CType(NewItem, CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView)
        End Function

        ''' <summary>
        ''' Typed wrapper that forwards removal to the base collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView) Implements CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoViewList.Remove
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Builds the one schema this list uses: it is named by the list interface's full name and
        ''' mapped to the view, and every property declares its column, type, caption, limits and a
        ''' public read-only accessor.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Vi As StringValuePropertyInfo
            Dim Pi As ISchema = New Schema()
            Pi.Name = _ListInterface.FullName
            Pi.ItemCaption = "Web Customer Subscription Info View"
            Pi.TableName = "WEB_CUS_SUBSCRIPTION_INFO_VW"

            ' Declared as a view rather than a table, in line with every property being
            ' PublicReadOnly.
            Pi.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Vi = New StringValuePropertyInfo
            With Vi
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' OrderNumber (key position 1) and OrderLineNumber (key position 2) form a
                ' composite key, and they are the same two values Fill filters on.
                .KeyPosition = 1
                .MaxLength = 10
                ' OrderNumber and OriginalOrderNumber share these padding settings, a left '0' pad
                ' within MaxLength 10 and prefix "1", and both use TypeRef ORDER_NO.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORDER_NO"
            End With
            Pi.Add(Vi)

            Dim DVi As DecimalValuePropertyInfo
            DVi = New DecimalValuePropertyInfo
            With DVi
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are limited to the range -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "numeric"
            End With
            Pi.Add(DVi)

            Dim SVi As StringValuePropertyInfo
            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "OriginalOrderNumber"
                .ColumnName = "ORIGINAL_ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Original Order Number"
                .Description = "Original Order Number"
                .IsValueType = True
                ' Unlike OrderNumber, OriginalOrderNumber is neither required nor part of the key.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORDER_NO"
            End With
            Pi.Add(SVi)


            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and organization unit ids are both capped at 8 characters and
                ' uppercased.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORG"
            End With
            Pi.Add(SVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "ORG"
            End With
            Pi.Add(SVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Ship Master Customer Id"
                .Description = "Ship Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from a runtime application parameter rather than a constant, so
                ' the customer id limit follows configuration.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' The customer id uses a left '0' pad with an empty prefix, where the order
                ' numbers use "1".
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Pi.Add(SVi)

            Dim IVi As IntegerValuePropertyInfo
            IVi = New IntegerValuePropertyInfo
            With IVi
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The sub customer id is an Int32 held to -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Pi.Add(IVi)

            Dim DaVi As CALNENIX.API.Core.DateValuePropertyInfo
            DaVi = New DateValuePropertyInfo
            With DaVi
                ' The cycle, expiration and grace dates are not marked required; OptedOutDate is
                ' the only date property that is.
                .Name = "CycleBeginDate"
                .ColumnName = "CYCLE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Cycle Begin Date"
                .Description = "Cycle Begin Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Pi.Add(DaVi)

            DaVi = New DateValuePropertyInfo
            With DaVi
                .Name = "CycleEndDate"
                .ColumnName = "CYCLE_END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Cycle End Date"
                .Description = "Cycle End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Pi.Add(DaVi)


            DaVi = New DateValuePropertyInfo
            With DaVi
                .Name = "Expirationdate"
                .ColumnName = "EXPIRATIONDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Expirationdate"
                .Description = "Expirationdate"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Pi.Add(DaVi)

            DaVi = New DateValuePropertyInfo
            With DaVi
                .Name = "GraceDate"
                .ColumnName = "GRACE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Grace Date"
                .Description = "Grace Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Pi.Add(DaVi)

            Dim LVi As LongValuePropertyInfo
            LVi = New LongValuePropertyInfo
            With LVi
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' Twelve nines, ±999,999,999,999, is beyond the Int32 range, which is why
                ' ProductId uses a LongValuePropertyInfo with Int64.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Pi.Add(LVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Code"
                .Description = "Product Code"
                .IsValueType = True
                .IsRequired = True
                ' ProductCode and ParentProduct share a 24-character limit and TypeRef
                ' PRODUCT_CODE.
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With
            Pi.Add(SVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With
            Pi.Add(SVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "ShortName"
                .ColumnName = "SHORT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Short Name"
                .Description = "Short Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Pi.Add(SVi)

            SVi = New StringValuePropertyInfo
            With SVi
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subsystem"
                .Description = "Returns the Subsystem of the order that this subscription is associated with"
                .IsValueType = True
                .IsRequired = True
                ' Subsystem is at most 4 characters and uppercased.
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Pi.Add(SVi)

            Dim BVi As BooleanValuePropertyInfo
            BVi = New BooleanValuePropertyInfo
            With BVi
                ' A Boolean property whose TypeRef is YES_NO.
                .Name = "DigitalEditionFlag"
                .ColumnName = "DIGITAL_EDITION_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Digital Edition"
                .Description = "Returns a boolean if the subscription is a Digital Edition"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "YES_NO"
            End With
            Pi.Add(BVi)

            Dim VDI As DateValuePropertyInfo
            VDI = New DateValuePropertyInfo
            With VDI
                .Name = "OptedOutDate"
                .ColumnName = "OPTED_OUT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Opted Out Date"
                .Description = "Returns the Opted Out Date of a member subscription benefit"
                .IsValueType = True
                ' Required, unlike the other date properties above.
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            Pi.Add(VDI)

            ' A code property typed as AppCode rather than a plain value, with its "Type"
            ' parameter set to fulfill_status_code.
            Dim viC As New CodePropertyInfo
            With viC
                .Name = "FulfillStatusCode"
                ' This column name is lowercase, unlike the other column names in this schema.
                .ColumnName = "fulfill_status_code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Fulfill Status Code"
                .Description = "Fulfill Status Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .Parameters.Add(New CodeParameter("Type", "fulfill_status_code", False))
            End With
            Pi.Add(viC)
            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Pi)
        End Sub

        ''' <summary>
        ''' Returns the item properties for binding: it resolves the concrete item type through App,
        ''' then uses that type's public static PropertyDescriptors method if one exists.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView))
            ' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base
            ' class of the item type be found too.
            Dim APIFunction As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If APIFunction Is Nothing Then
                ' With no such method, the descriptors come from TypeDescriptor's reflection over
                ' the concrete item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                ' The method is invoked with no instance and no arguments, so it must be static
                ' and take no parameters.
                Return APIFunction.Invoke(Nothing, Nothing)
            End If
        End Function
    End Class
End Namespace
