' Defines a typed collection of application organization unit sales commission records on top of
' BusinessObjectCollection, with each item read from and described by the
' APP_ORG_UNIT_SALES_COMMISSION table. InitializeClass stores the list and item interfaces and
' resolves their concrete types at run time through Global.App.GetAPITypeForInterface.
' InitializeSchema maps every property to a column, with key positions, length and value limits,
' defaults and code-lookup parameters. Fill narrows the inherited Filter to the three key values
' before calling the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap
' base members so callers work with the item interface instead of the base object type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
    ''' <summary>
    ''' A collection of Application Organization Unit Sales Commission objects
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of Application Organization Unit Sales Commission objects"), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
    Public Class ApplicationOrganizationUnitSalesCommissions
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions

#Region "Constructors"

        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching base constructor; this
        ''' class declares no fields of its own, so all state lives in the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and organization unit identifiers are handed to the base unchanged;
        ''' nothing here checks or stores them.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Used when the collection belongs to a parent object; the name given here is the one
        ''' InitializeClass keeps, because it only assigns a default when Name is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>Constructor for serialization support</summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor matching the Serializable attribute on the class;
            ' restoring state is left entirely to the base.
            MyBase.New(info, context)
        End Sub

#End Region


#Region "BusinessObjectCollection Overrides"

        ''' <summary>
        ''' The two interface fields must be set before the two GetAPITypeForInterface lookups,
        ''' because each lookup reads the interface field assigned just before it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name already supplied, for example through the Name and ParentObject constructor,
            ' is kept; only an empty name gets the default.
            If Me.Name.Length = 0 Then
                Me.Name = "ApplicationOrganizationUnitSalesCommissions"
            End If
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo
            _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions)
            ' The concrete list type is not named in this class but looked up from the interface,
            ' so the implementing type can be swapped in without touching this code.
            _ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)
            _ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Shadows the base indexer with a bounds-checked, typed version: with three items, indexes
        ''' 0 to 2 return an item, while -1 or 3 return Nothing instead of raising an error.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is narrowed to the item interface on return, so an element
                    ' that does not implement it would fail here at run time.
                    Return MyBase.Item(nIndex)
                End If

                Return Nothing

            End Get
        End Property

        ''' <summary>
        ''' This method fills the collection with all of the objects that meet the specified criteria.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, Subsystem As String)
            ' The filter is reset first so criteria left by an earlier Fill call do not combine
            ' with the new ones.
            Filter.Reset()
            ' The three filter names match the Name of the three schema properties that carry
            ' KeyPosition 1, 2 and 3, so a call filters on the whole key.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Subsystem", Subsystem)
            ' The parameterless base Fill does the actual loading, using the Filter built just
            ' above.
            Fill()
        End Sub

#End Region

        ''' <summary>
        ''' This method adds a reference to a <see cref="CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission"></see> object to the collection.
        ''' </summary>
        Public Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission) As Integer
            ' The returned index is Count - 1 after the add, that is the last position: adding to
            ' a collection holding two items returns 2.
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' This method adds a new object to the collection and returns a reference to it.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission
            ' The object created by the base AddNew is returned already narrowed to the item
            ' interface.
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' This method creates a new object and returns a reference to it.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission
            Dim Item As CALNENIX.API.Core.IBusinessObject
            ' Unlike AddNew, this method never calls Add on the collection; it takes the object
            ' from BaseCreateNew and marks it new explicitly on the next line.
            Item = MyBase.BaseCreateNew
            ' The new-object flag is set here rather than left to the caller, so every object
            ' returned by CreateNew carries it.
            Item.IsNewObjectFlag = True
            Return Item
        End Function

        ''' <summary>
        ''' This method removes a reference to a <see cref="CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission"></see> object from the collection.
        ''' </summary>
        Public Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)
            ' Only forwards to the base Remove; the typed parameter limits callers to the item
            ' interface.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' This procedure initializes the schema for the <see cref="CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions"></see> list.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A fresh schema is built on every call and registered in Schemas only at the very
            ' end, after all properties have been added.
            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the full name of the list interface, tying it to
            ' IApplicationOrganizationUnitSalesCommissions rather than to a concrete class.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Application Organization Unit Sales Commission"
            Schema.TableName = "APP_ORG_UNIT_SALES_COMMISSION"
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' First key part: required, read-only on update, at most 8 characters and stored
            ' uppercase.
            Dim OrganizationIdProperty As New StringValuePropertyInfo
            With OrganizationIdProperty
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' The three key properties are all read-only on update, so once a record exists
                ' its key values are not changed through this schema.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdProperty)

            ' Second key part; it shares the ORG type reference and the same 8-character uppercase
            ' rules as OrganizationId.
            Dim OrganizationUnitIdProperty As New StringValuePropertyInfo
            With OrganizationUnitIdProperty
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdProperty)

            ' The audit pair AddedBy and AddedOn is marked required, while ChangedBy and ChangedOn
            ' below are not.
            Dim AddedByProperty As New StringValuePropertyInfo
            With AddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' User identifiers are limited to 20 characters and stored uppercase, the same
                ' rule used for ChangedBy.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByProperty)

            Dim AddedOnProperty As New DateValuePropertyInfo
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnProperty)

            ' The modification audit fields have no IsRequired setting, unlike the AddedBy and
            ' AddedOn pair above.
            Dim ChangedByProperty As New StringValuePropertyInfo
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByProperty)

            Dim ChangedOnProperty As New DateValuePropertyInfo
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnProperty)

            ' A Long is needed because MaxValue 999,999,999,999 is far above the Integer limit of
            ' 2,147,483,647; the range starts at 0 and the default is 0.
            Dim ConcurrencyIdProperty As New LongValuePropertyInfo
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdProperty)

            ' Decimal percentage limited to 0 through 100 inclusive: 12.5 is within range, while
            ' 150 or -1 fall outside it; the default is 0.
            Dim DefaultCommissionPercentProperty As New DecimalValuePropertyInfo
            With DefaultCommissionPercentProperty
                .Name = "DefaultCommissionPercent"
                .ColumnName = "DEFAULT_COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Commission Percent"
                .Description = "This value property displays the default commission percentage."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            Schema.Add(DefaultCommissionPercentProperty)

            ' The agency percentage follows the same 0 to 100 range and default of 0 as the
            ' default commission percentage above.
            Dim DefaultAgencyCommissionPercentProperty As New DecimalValuePropertyInfo
            With DefaultAgencyCommissionPercentProperty
                .Name = "DefaultAgencyCommissionPercent"
                .ColumnName = "DEFAULT_AGENCY_COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Agency Commission Percent"
                .Description = "This value property displays the default agency commission percent"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            Schema.Add(DefaultAgencyCommissionPercentProperty)

            ' Each of the four Boolean flags defaults to False, has no IsRequired setting and uses
            ' the YES_NO type reference.
            Dim NetPriceSubtractsCouponAmountFlagProperty As New BooleanValuePropertyInfo
            With NetPriceSubtractsCouponAmountFlagProperty
                .Name = "NetPriceSubtractsCouponAmountFlag"
                .ColumnName = "NET_PRICE_SUBTRACTS_COUPON_AMOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subtract Coupon Amount from Net Price"
                .Description = "This value property allows for the setting of the Subtract Coupon Amount from Net Price flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(NetPriceSubtractsCouponAmountFlagProperty)

            Dim CreateZeroPercentCommissionFlagProperty As New BooleanValuePropertyInfo
            With CreateZeroPercentCommissionFlagProperty
                .Name = "CreateZeroPercentCommissionFlag"
                .ColumnName = "CREATE_ZERO_PCT_COMMISSION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Create Commission Record for Zero Pct Commission"
                .Description = "This value property allows for the setting of the Create Commission Record for Zero Pct Commission flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(CreateZeroPercentCommissionFlagProperty)

            Dim AddOrderCreatorAsOrderSalesRepFlagProperty As New BooleanValuePropertyInfo
            With AddOrderCreatorAsOrderSalesRepFlagProperty
                .Name = "AddOrderCreatorAsOrderSalesRepFlag"
                .ColumnName = "ADD_ORDER_CREATOR_AS_ORDER_SALES_REP_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Assign Order Creator as Sales Rep"
                .Description = "This value property displays the Assign Order Creator as Sales Rep flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(AddOrderCreatorAsOrderSalesRepFlagProperty)

            Dim AutoAssignSalesRepFlagProperty As New BooleanValuePropertyInfo
            With AutoAssignSalesRepFlagProperty
                .Name = "AutoAssignSalesRepFlag"
                ' The property name and column name differ here: AutoAssignSalesRepFlag is stored
                ' in AUTO_ASSIGN_SALES_REP_TO_CUSTOMER_FLAG, so code that queries by column must
                ' use the longer name.
                .ColumnName = "AUTO_ASSIGN_SALES_REP_TO_CUSTOMER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Automatically Assign Sales Territory"
                .Description = "This value property allows for the setting of the Automatically Assign Sales Territory flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(AutoAssignSalesRepFlagProperty)

            ' Code properties are typed as AppCode, and their Parameters narrow which codes apply;
            ' here the Type parameter selects COMMISSION_METHOD within the SFA subsystem.
            Dim CommissionMethodCodeProperty As New CodePropertyInfo
            With CommissionMethodCodeProperty
                .Name = "CommissionMethodCode"
                .ColumnName = "COMMISSION_METHOD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Commission Method"
                .Description = "This code property displays the Commission Method code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' The Type parameter is added before Subsystem here, while the other AppCode
                ' properties add Subsystem first; both pairs are present in either order.
                .Parameters.Add(New CodeParameter("Type", "COMMISSION_METHOD", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
            End With
            Schema.Add(CommissionMethodCodeProperty)

            ' Third key part, typed as AppSubsystem instead of AppCode, and filtered by a
            ' SALES_COMM_ENABLED_FLAG parameter of Y rather than by Type and Subsystem.
            Dim SubsystemProperty As New CodePropertyInfo
            With SubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                ' KeyPosition 3 completes the three-part key that the typed Fill filters on
                ' together with OrganizationId and OrganizationUnitId.
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SALES_COMM_ENABLED_FLAG", "Y", False))
            End With
            Schema.Add(SubsystemProperty)

            ' Required AppCode property restricted to the COMMISSION_PCT_RULE type in the SFA
            ' subsystem.
            Dim DefaultCommissionPercentRuleCodeProperty As New CodePropertyInfo
            With DefaultCommissionPercentRuleCodeProperty
                .Name = "DefaultCommissionPercentRuleCode"
                .ColumnName = "DEFAULT_COMMISSION_PCT_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Default Commission Percent Rule"
                .Description = "This code property displays the Default Commission Percent Rule code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
                .Parameters.Add(New CodeParameter("Type", "COMMISSION_PCT_RULE", False))
            End With
            Schema.Add(DefaultCommissionPercentRuleCodeProperty)

            ' Required AppCode property restricted to the ORDER_SALES_REP_ASSIGN type in the SFA
            ' subsystem.
            Dim OrderSalesRepAssignCodeProperty As New CodePropertyInfo
            With OrderSalesRepAssignCodeProperty
                .Name = "OrderSalesRepAssignCode"
                .ColumnName = "ORDER_SALES_REP_ASSIGN_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Assign Order Sales Rep Based On"
                .Description = "This code property displays the Assign Order Sales Rep Based On code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
                .Parameters.Add(New CodeParameter("Type", "ORDER_SALES_REP_ASSIGN", False))
            End With
            Schema.Add(OrderSalesRepAssignCodeProperty)

            ' The sales and agency payment rule properties use the same PYMT_RULE type and SFA
            ' subsystem, so both draw from one code list but are stored in separate columns.
            Dim SalesCommissionPaymentRuleCodeProperty As New CodePropertyInfo
            With SalesCommissionPaymentRuleCodeProperty
                .Name = "SalesCommissionPaymentRuleCode"
                .ColumnName = "SALES_COMMISSION_PYMT_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Sales Commission Payment Rule"
                .Description = "This code property displays the Sales Commission Payment Rule code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
                .Parameters.Add(New CodeParameter("Type", "PYMT_RULE", False))
            End With
            Schema.Add(SalesCommissionPaymentRuleCodeProperty)

            ' Same code parameters as the sales payment rule above; only the name, column and
            ' caption differ.
            Dim AgencyCommissionPaymentRuleCodeProperty As New CodePropertyInfo
            With AgencyCommissionPaymentRuleCodeProperty
                .Name = "AgencyCommissionPaymentRuleCode"
                .ColumnName = "AGENCY_COMMISSION_PYMT_RULE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Agency Commission Payment Rule"
                .Description = "This code property displays the Agency Commission Payment Rule code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
                .Parameters.Add(New CodeParameter("Type", "PYMT_RULE", False))
            End With
            Schema.Add(AgencyCommissionPaymentRuleCodeProperty)

            ' The finished schema, with every property added, is registered in the inherited
            ' Schemas collection.
            Schemas.Add(Schema)

        End Sub

#Region " PropertyDescriptor Support"

        ''' <summary>
        ''' Returns a reference to the collection's <see cref="System.ComponentModel.PropertyDescriptorCollection"></see> object.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so it works without an instance; the concrete item type is looked up from
            ' the item interface the same way InitializeClass does it.
            Dim ObjectType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission))
            ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors
            ' method declared on a base class of the item type.
            Dim Method As System.Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the descriptors come from the standard
            ' TypeDescriptor.GetProperties on that type instead.
            If Method Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
            ' The target is Nothing because the method is static, and the second Nothing means it
            ' is called with no arguments; the result is returned as a
            ' PropertyDescriptorCollection.
            Return Method.Invoke(Nothing, Nothing)
        End Function

#End Region

    End Class
End Namespace
