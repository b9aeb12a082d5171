' Holds and loads product rate code records, keyed by product ID, rate structure and rate code, on
' top of the shared business object collection. The constructors pass their arguments straight to
' the base. InitializeClass then names the collection and resolves the concrete list and item
' types from their interfaces, and InitializeSchema reads the list interface that step sets. The
' schema maps the PRODUCT_RATE_CODE columns, the three-part key, code lists, child lists and
' several values with no column. The typed Item, Add, AddNew, CreateNew, Remove and Fill members
' wrap base calls and cast to or from IProductRateCode.
Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace ProductInfo

    <Serializable> _
    <System.ComponentModel.Description("A collection of ProductRateCode objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Partial Public Class ProductRateCodes
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ProductInfo.IProductRateCodes

#Region "Constructors and Initialization"

#Region "Constructors"

        ''' <summary>
        ''' Calls the base parameterless constructor and passes no organization, name or parent. Any
        ''' scoping or naming is left to the base and to InitializeClass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both IDs go to the base unchanged. No check for an empty string or Nothing is made
            ' at this level, so such values reach the base as given.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection is a named list belonging to a parent object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' ParentObject is typed only as IBusinessObject, so any business object can be passed
            ' as the owner. Its type is not checked here.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for the Serializable collection; the base restores state
        ''' from info.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' info and context are handed to the base unchanged. No value specific to rate codes
            ' is read from info in this constructor.
            MyBase.New(info, context)
        End Sub

#End Region   ' Constructors

#Region "Initialization and Instance Variables"

        ''' <summary>
        ''' Sets the values the base collection works from: the collection name, the namespace enum
        ''' value, the list and item interfaces, and their resolved concrete types. Each interface
        ''' field is assigned before the lookup that reads it. InitializeSchema later reads
        ''' _ListInterface, so that order matters as well.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name passed to the (Name, ParentObject)
            ' constructor is kept.
            If Name.Length = 0 Then Name = "ProductRateCodes"
            ' Files the collection under the ProductInfo value of NamespaceEnum. Other collections
            ' can use other values of the same enum.
            CALNENIXNamespace = NamespaceEnum.ProductInfo
            ' _ListInterface must be set before the lookup on the following line, because that
            ' lookup takes this field as its argument. InitializeSchema also uses the field for
            ' Schema.Name.
            _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
            ' The concrete list type is looked up from the interface at run time rather than named
            ' here.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is stored before the item type lookup on the next line, in the
            ' same order as the list pair above. The PropertyDescriptors function resolves the
            ' item type again from the same interface.
            _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCode)
            ' The item type is resolved the same way, from IProductRateCode.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region   ' Initialization and Instance Variables

#End Region   ' Constructors and Initialization

#Region "Properties"

#Region "Item"

        ''' <summary>
        ''' Overloads the base Item by name and returns the stored entry cast to IProductRateCode. A
        ''' stored entry that does not implement that interface raises InvalidCastException at the
        ''' CType, not Nothing. Only an index out of range gives Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.Item
            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of raising an exception.
                ' With three items, both -1 and 3 give Nothing, so callers must check the result.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    ' The bound is read from Items.Count. Because And does not short-circuit, both
                    ' comparisons run, which is harmless here since both are plain integer tests.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductRateCode)
                Else
                    ' An empty collection also lands here for every index, since no value can be
                    ' both at least 0 and below 0.
                    Return Nothing
                End If
            End Get
        End Property

#End Region   ' Item

#End Region   ' Properties

#Region "Public Methods"

#Region "Fill"

        ''' <summary>
        ''' Loads the rows that match all three key parts. The parameters come in key order:
        ''' product, structure, code.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal RateStructure As String, ByVal RateCode As String) Implements CALNENIX.API.ProductInfo.IProductRateCodes.Fill
            ' Reset clears any earlier criteria so that only these three values limit the query.
            Filter.Reset()
            ' The product ID is passed as text, so 1234 becomes "1234".
            Filter.Add("ProductId", CStr(ProductId))
            ' The filter entries are added as ProductId, RateCode, RateStructure, while the
            ' parameters arrive as product, structure, code. Both strings go to Filter.Add as
            ' passed, so Nothing or an empty string reaches the filter with no check in this
            ' method.
            Filter.Add("RateCode", RateCode)
            Filter.Add("RateStructure", RateStructure)
            ' The parameterless Fill loads with the criteria just set, so every Filter.Add call
            ' above must come before it. Moving this call earlier would load with whatever
            ' criteria the filter held before.
            Fill()
        End Sub

#End Region   ' Fill

#Region "Add"

        ''' <summary>
        ''' The argument is cast to IBusinessObject for the base Add. The typed parameter limits
        ''' callers to IProductRateCode values at compile time. A Nothing argument passes the cast
        ''' as Nothing and goes on to the base Add.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductRateCode) As Integer Implements CALNENIX.API.ProductInfo.IProductRateCodes.Add
            MyBase.Add(CType(Item, IBusinessObject))

            ' The index returned is Count - 1 read after the add, that is, the last position. With
            ' four items already present it returns 4, which is the added item only when the base
            ' add appends at the end.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Returns the object created by the base AddNew, cast to the item interface. If the base
        ''' yields an object of another type, InvalidCastException is raised here after the base
        ''' call has already run.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductRateCode)
        End Function

#End Region   ' Add

#Region "CreateNew"

        ''' <summary>
        ''' Gets a new item from BaseCreateNew and marks it as new itself. AddNew, above, sets no
        ''' flag in this method.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.CreateNew
            ' Holding the result as IBusinessObject gives access to IsNewObjectFlag before the
            ' result is narrowed to the item interface.
            Dim oITEM As IBusinessObject = BaseCreateNew()
            ' The flag is set before the object is returned, so the caller receives it already
            ' marked as new.
            oITEM.IsNewObjectFlag = True
            ' If the created object does not implement IProductRateCode, InvalidCastException is
            ' raised here, after the flag has already been set on it.
            Return CType(oITEM, CALNENIX.API.ProductInfo.IProductRateCode)
        End Function

#End Region   ' CreateNew

#Region "Remove"

        ''' <summary>
        ''' The typed argument is cast to IBusinessObject, and all removal behaviour, including what
        ''' happens for an item not in the list, is left to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductRateCode) Implements CALNENIX.API.ProductInfo.IProductRateCodes.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region   ' Remove

#End Region   ' Public Methods

#Region "Custom Methods"

        ''' <summary>
        ''' This overload takes only the optional IsWebDefault flag, which defaults to False. On
        ''' this class any call raises NotImplementedException, whatever the argument. Because the
        ''' method is Overridable, a derived type can replace the body.
        ''' </summary>
        Public Overridable Function GetRate(Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.GetRate
            Throw New NotImplementedException(" GetRate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Adds a RateStructure argument ahead of the optional IsWebDefault flag. As written here
        ''' it raises NotImplementedException without reading either argument.
        ''' </summary>
        Public Overridable Function GetRate(ByVal RateStructure As String, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.GetRate
            Throw New NotImplementedException(" GetRate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes the rate structure and rate code with no web flag. The body raises
        ''' NotImplementedException, so neither value is looked at on this class.
        ''' </summary>
        Public Overridable Function GetRate(ByVal RateStructure As String, ByVal RateCode As String) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.GetRate
            Throw New NotImplementedException(" GetRate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes a rate structure and rate code. The body raises NotImplementedException without
        ''' adding anything to the collection or changing its count.
        ''' </summary>
        Public Overridable Function AddRateCode(ByVal RateStructure As String, ByVal RateCode As String) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.AddRateCode
            Throw New NotImplementedException(" AddRateCode is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This overload of AddRateCode takes no arguments. Like the other overload, it raises
        ''' NotImplementedException on this class and leaves the collection unchanged.
        ''' </summary>
        Public Overridable Function AddRateCode() As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.AddRateCode
            Throw New NotImplementedException(" AddRateCode is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Raises NotImplementedException when called on this class, so no property is made
        ''' read-only by this body. It is Overridable like the other custom members.
        ''' </summary>
        Public Overridable Sub SetPropertiesToReadOnly() Implements CALNENIX.API.ProductInfo.IProductRateCodes.SetPropertiesToReadOnly
            Throw New NotImplementedException(" SetPropertiesToReadOnly is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Takes a rate structure only. As written it raises NotImplementedException and does not
        ''' consult AuditTypeCode or any other property.
        ''' </summary>
        Public Overridable Function GetRateWithRIAuditType(ByVal RateStructure As String) As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductRateCodes.GetRateWithRIAuditType
            Throw New NotImplementedException(" GetRateWithRIAuditType is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes a rate code item and declares a Long result. The body raises
        ''' NotImplementedException, so no value is ever returned from this class itself.
        ''' </summary>
        Public Overridable Function GetDefaultUnits(ByVal oRateCode As CALNENIX.API.ProductInfo.IProductRateCode) As Long Implements CALNENIX.API.ProductInfo.IProductRateCodes.GetDefaultUnits
            Throw New NotImplementedException(" GetDefaultUnits is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region   ' Custom Methods

#Region "Schema"

        ''' <summary>
        ''' Builds the schema for PRODUCT_RATE_CODE in this order: the key ProductId first, then
        ''' data columns, code properties, list relationships and finally the values with no column.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' One local is declared per kind of property info, and each is reused for several
            ' properties. Every block below assigns a New instance before its With, so an info
            ' already passed to Schema.Add is not edited again when the variable is reused.
            Dim Schema As ISchema
            Dim propertyInfo As StringValuePropertyInfo
            Dim cPropertyInfo As CodePropertyInfo
            Dim listPropertyInfo As ListPropertyInfo
            Dim lPropertyInfo As LongValuePropertyInfo
            Dim iPropertyInfo As IntegerValuePropertyInfo
            Dim dPropertyInfo As DecimalValuePropertyInfo
            Dim bPropertyInfo As BooleanValuePropertyInfo
            Dim oPropertyInfo As ObjectValuePropertyInfo
            Dim datePropertyInfo As DateValuePropertyInfo

            ' A fresh Schema is built on each call and is handed to Schemas only at the end. A
            ' failure partway through therefore leaves nothing registered from this call.
            Schema = New Schema
            ' _ListInterface is set in InitializeClass, so this method relies on that having run
            ' first. If it is still Nothing, reading FullName raises a NullReferenceException.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Product Rate Code"
            ' Every ColumnName given below names a column of this table. The properties with no
            ' ColumnName are not mapped to it.
            Schema.TableName = "PRODUCT_RATE_CODE"
            ' Marks the source as a table, as opposed to any other DatabaseObjectTypeEnum value.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Key Property Infos
            lPropertyInfo = New LongValuePropertyInfo
            With lPropertyInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                ' The declared Type, Long, matches the LongValuePropertyInfo class and the Long
                ' ProductId parameter of Fill.
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                ' Required, like the other two key parts, RateStructure and RateCode, further
                ' down.
                .IsRequired = True
                ' The key is ProductId, RateStructure and RateCode, at positions 1, 2 and 3. The
                ' Fill overload and the relationships below all use these same three names.
                .KeyPosition = 1
                ' The lower bound is 0, so 0 itself is inside the declared range while -1 is not.
                .MinValue = 0
                ' Twelve nines, 999,999,999,999, is the largest ID accepted. It fits in a Long but
                ' not in an Integer.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                ' NUMERIC_ID is also the TypeRef of ComponetPackageId, although that property
                ' declares no range and is not required.
                .TypeRef = "NUMERIC_ID"

            End With
            ' ProductId goes in first, ahead of the ordinary data properties, but RateCode and
            ' RateStructure are added much later among the code properties. KeyPosition, not the
            ' order of adding, gives their place in the key.
            Schema.Add(lPropertyInfo)

            'Normal Property Infos
            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                .Name = "Description"
                .ColumnName = "DESCR"
                .IsValueType = True
                .IsRequired = True
                ' Required, up to 50 characters, and no DefaultValue is set, so a new item has no
                ' description until one is given.
                .MaxLength = 50
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .AccessModifier = AccessModifiers.Public
                ' MEDIUM_DESCRIPTION is the TypeRef here. The 50-character limit is set directly
                ' above rather than taken from it in this code.
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(propertyInfo)

            iPropertyInfo = New IntegerValuePropertyInfo
            With iPropertyInfo
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' The caption shown to users is Priority, while the property name and the column
                ' keep the sort order wording. Searches by caption and by name therefore use
                ' different text.
                .Caption = "Priority"
                .Description = "This value property displays the sort order."
                .IsValueType = True
                .IsRequired = True
                ' Required, with a default of 0 and a range of 0 to 999.
                .DefaultValue = 0
                .MinValue = 0
                ' A value of 1000 lies outside the declared 0 to 999 range, as does -1.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
                ' SortOrder is the only property in this schema flagged as available for advanced
                ' search.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(iPropertyInfo)

            iPropertyInfo = New IntegerValuePropertyInfo
            With iPropertyInfo
                .Name = "NumberOfUnits"
                .ColumnName = "NO_OF_UNITS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Unit Count"
                .Description = "This value property displays the unit count."
                .IsValueType = True
                ' Not required and has no default, unlike SortOrder; the range is 0 to 999.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                ' The lower-case TypeRef numeric is shared with GraceUnits, although the two
                ' declare different minimums.
                .TypeRef = "numeric"
            End With
            Schema.Add(iPropertyInfo)

            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                .Name = "RenewAsProductCode"
                .ColumnName = "RENEW_AS_PRODUCT_CODE"
                .IsValueType = True
                ' A plain string of up to 24 characters, not a code list property like
                ' RenewAsRateCode. Nothing in this schema checks that the text names an existing
                ' product.
                .MaxLength = 24
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Renew as Product"
                .Description = "This value property displays the 'renew as product' code."
                .AccessModifier = AccessModifiers.Public
                ' PRODUCT_CODE is the TypeRef here. This property holds a code string, while the
                ' key part ProductId is a Long.
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(propertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                ' ActiveFlag and EcommerceFlag are separate columns with no rule here that links
                ' them, so a rate can be active and not web enabled, or the reverse.
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                ' Active and web-enabled both default to True, so a new rate is active and offered
                ' on the web unless one of them is cleared.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                ' Every Boolean flag mapped to a column uses the YES_NO TypeRef.
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "EcommerceFlag"
                .ColumnName = "ECOMMERCE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Web Enabled Rate"
                .Description = "This value property allows for the setting of the Ecommerce flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            iPropertyInfo = New IntegerValuePropertyInfo
            With iPropertyInfo
                .Name = "GraceUnits"
                .ColumnName = "GRACE_UNITS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Grace Units"
                .Description = "This value property displays the number of grace units."
                .IsValueType = True
                ' Grace units may be negative, from -999 to 999, whereas NumberOfUnits starts at
                ' 0.
                .MinValue = -999
                ' For example, -5 and 999 lie inside the declared range, while -1000 and 1000 do
                ' not.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(iPropertyInfo)

            dPropertyInfo = New DecimalValuePropertyInfo
            With dPropertyInfo
                .Name = "AgencyDiscountPct"
                .ColumnName = "AGENCY_DISCOUNT_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Agency Discount"
                .Description = "This value property displays the agency discount percentage."
                .IsValueType = True
                ' The agency discount accepts -999.999 to 999.999 with three decimals. The two
                ' commission percentages below are limited to 0 to 100.
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = AccessModifiers.Public
                ' The PERCENTAGE TypeRef is shared with both commission percentages, although this
                ' one is not required and declares a wider range.
                .TypeRef = "PERCENTAGE"
            End With
            Schema.Add(dPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "WaiveShippingFlag"
                .ColumnName = "WAIVE_SHIPPING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Waive Shipping"
                .Description = "This value property allows for the setting of the Waive Shipping flag."
                .IsValueType = True
                ' WaiveShippingFlag, BackIssuesFlag, DefaultRateFlag and DefaultRateWebFlag all
                ' default to False, so a new rate starts with none of them set.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "BackIssuesFlag"
                .ColumnName = "BACK_ISSUES_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Back Issues"
                .Description = "This value property allows for the setting of the Back Issues flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "ProrateAmountFlag"
                .ColumnName = "PRORATE_AMOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Prorate Amount"
                .Description = "This value property allows for the setting of the Prorate Amount flag."
                .IsValueType = True
                ' No DefaultValue is given here, unlike the other flags in this schema.
                .AccessModifier = AccessModifiers.Public
                ' Without a DefaultValue, the starting value of this flag on a new item is left to
                ' the property info class rather than fixed here.
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "DefaultRateFlag"
                .ColumnName = "DEFAULT_RATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Rate"
                .Description = "This value property allows for the setting of the Default Rate flag."
                .IsValueType = True
                ' DefaultRateFlag is kept apart from DefaultRateWebFlag, so a rate can be the
                ' default in one setting and not in the other. Nothing in this schema limits how
                ' many rates of a product carry either flag.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "DefaultRateWebFlag"
                .ColumnName = "DEFAULT_RATE_WEB_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Web Rate"
                .Description = "This value property allows for the setting of the Default Web Rate flag."
                .IsValueType = True
                ' Defaults to False like DefaultRateFlag, so adding a rate does not make it a web
                ' default unless the flag is set.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Required, up to 20 characters, stored upper case. ChangedBy below uses the same
                ' format but is not required.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .AccessModifier = AccessModifiers.Public
                ' USER_ID is the TypeRef for both AddedBy and ChangedBy.
                .TypeRef = "USER_ID"
            End With
            Schema.Add(propertyInfo)

            datePropertyInfo = New DateValuePropertyInfo
            With datePropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                ' AddedOn and ChangedOn are not required and have no DefaultValue here. Nothing in
                ' this schema fills them when an item is saved.
                .IsValueType = True
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .AccessModifier = AccessModifiers.Public
                ' The lower-case datetime TypeRef is shared by the two date properties.
                .TypeRef = "datetime"
            End With
            Schema.Add(datePropertyInfo)

            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(propertyInfo)

            datePropertyInfo = New DateValuePropertyInfo
            With datePropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .IsValueType = True
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(datePropertyInfo)

            lPropertyInfo = New LongValuePropertyInfo
            With lPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                ' Not required and no DefaultValue, unlike the key ProductId, with which it shares
                ' its range.
                .IsValueType = True
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                ' Same 0 to 999,999,999,999 range as ProductId.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                ' The TypeRef here is CONCURRENCY_ID, not the NUMERIC_ID used by ProductId.
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(lPropertyInfo)

            iPropertyInfo = New IntegerValuePropertyInfo
            With iPropertyInfo
                .Name = "MaxBadges"
                .ColumnName = "MAX_BADGES"
                .IsValueType = True
                .DefaultValue = 0
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Max Free Badges"
                ' The caption speaks of free badges, while the description speaks of badges sold.
                ' The schema stores a single count under both labels.
                .Description = "This value property displays the maximum amount of badges to be sold."
                .MinValue = 0
                ' The badge limit ranges from 0 to 9999 and defaults to 0.
                .MaxValue = 9999
                .AccessModifier = AccessModifiers.Public
                ' COUNT_SMALL is the TypeRef here, distinct from the numeric TypeRef used by
                ' NumberOfUnits and GraceUnits.
                .TypeRef = "COUNT_SMALL"
            End With
            Schema.Add(iPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "IncludeInAuditFlag"
                .ColumnName = "INCLUDE_IN_AUDIT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Include in Audit"
                .Description = "This value property allows for the setting of the Include In Audit flag."
                .IsValueType = True
                ' This Boolean is separate from the AuditTypeCode code property further down. No
                ' rule in this schema ties the two together.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "UseAdvertisingScheduleFlag"
                .ColumnName = "USE_ADV_SCHEDULE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Use Advertising Schedule"
                .Description = "This value property allows for the setting of the Use Advertising Schedule flag."
                .IsValueType = True
                ' Defaults to False like the other scheduling and fee flags below it.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            dPropertyInfo = New DecimalValuePropertyInfo
            With dPropertyInfo
                .Name = "SalesCommissionPercent"
                .ColumnName = "SALES_COMMISSION_PCT"
                .IsValueType = True
                .IsRequired = True
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sales Commission"
                .Description = "This value property displays the sales commission percent."
                .DefaultValue = 0
                .MinValue = 0
                ' Required, with a default of 0 and a range of 0 to 100, so a new rate starts
                ' inside the range without a value being set.
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                ' PERCENTAGE here has a 0 to 100 range, while AgencyDiscountPct uses the same
                ' TypeRef with -999.999 to 999.999.
                .TypeRef = "PERCENTAGE"
            End With
            Schema.Add(dPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "PercentFeeFlag"
                .ColumnName = "PCT_FEE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' The caption reads Use Pct Fee Calculation, while the property is named
                ' PercentFeeFlag and the column PCT_FEE_FLAG.
                .Caption = "Use Pct Fee Calculation"
                .Description = "This value property allows for the setting of the Percent Fee flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "AdvertisingFulfillsFrequencyFlag"
                .ColumnName = "ADV_FULFILLS_FREQUENCY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' The caption differs in wording from the property and column names, so a screen
                ' label will not match a search by property name.
                .Caption = "Credits Frequency Fulfillment"
                .Description = "This value property allows for the setting of the Advertising Fulfills Frequency flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "CreditsAdvertisingEarnedPageFlag"
                .ColumnName = "CREDITS_ADV_EARNED_PAGE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' Shown as Earned Pages, while the property is CreditsAdvertisingEarnedPageFlag.
                ' Like the other flags in this group, it defaults to False.
                .Caption = "Earned Pages"
                .Description = "This value property allows for the setting of the Credits Advertising Earned Page flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(bPropertyInfo)

            lPropertyInfo = New LongValuePropertyInfo
            With lPropertyInfo
                ' The property name ComponetPackageId and the column COMPONENT_PACKAGE_ID differ
                ' in spelling. Lookups by property name use the first, and the database side uses
                ' the second.
                .Name = "ComponetPackageId"
                .ColumnName = "COMPONENT_PACKAGE_ID"
                .IsValueType = True
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Componet Package"
                .Description = "This value property displays the component package ID."
                .AccessModifier = AccessModifiers.Public
                ' No range, no default and not required, so any Long, including 0, fits the
                ' declared rules. The transient ComponentPackage property further down holds an
                ' IProduct, and this schema does not link the two.
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(lPropertyInfo)

            dPropertyInfo = New DecimalValuePropertyInfo
            With dPropertyInfo
                .Name = "AgencyCommissionPercent"
                .ColumnName = "AGENCY_COMMISSION_PCT"
                .IsValueType = True
                .IsRequired = True
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Agency Commission"
                .Description = "This value property displays the Agency Commission Percent."
                ' Same rule as the sales commission: required, default 0, range 0 to 100.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            ' This is the last ordinary data property. The properties that follow are code
            ' properties typed AppCode or RateStructureList.
            Schema.Add(dPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                ' Code properties use FieldProperty, while the plain values above use
                ' DataProperty.
                .PropertyType = PropertyTypeEnum.FieldProperty
                ' Typed AppCode, so the value is a code drawn from the list named by the
                ' parameters below rather than a free string.
                .Type = GetType(AppCode)
                .Caption = "Rate Code"
                .Description = "This code property displays the Rate Code."
                ' RateCode is the third key part and is read-only on update. Once a rate is saved
                ' its code cannot be changed in place; a different code means a different row.
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                ' RateCode and RenewAsRateCode draw from the same code list, Product subsystem and
                ' type RATE.
                .Parameters.Add(New CodeParameter("Subsystem", "Product", False))
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
            End With
            ' RateCode is added here, after the data properties, although it holds KeyPosition 3.
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                ' Required like RateCode, but not part of the key and not read-only on update, so
                ' it can change after the rate is saved.
                .Name = "ShortPayProcCode"
                .ColumnName = "SHORT_PAY_PROC_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Short Pay"
                .Description = "This code property displays the Short Pay Proc code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                ' Draws from the ORD subsystem, as do DefaultShipViaCode, PremiumTypeCode and
                ' DefaultForeignShipViaCode.
                .Parameters.Add(New CodeParameter("Type", "SHORT_PAY_PROC", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                ' Optional and writable on update, while RateCode, which uses the same code list,
                ' is a required key part.
                .Name = "RenewAsRateCode"
                .ColumnName = "RENEW_AS_RATE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Renew as Rate Code"
                .Description = "This code property displays the Renew as Rate code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "Product", False))
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "DefaultShipViaCode"
                .ColumnName = "DEFAULT_SHIP_VIA_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Domestic Ship-Via"
                ' The caption says Domestic Ship-Via, while the property is named
                ' DefaultShipViaCode. Its foreign counterpart is added last among the code
                ' properties.
                .Description = "This code property displays the Default Ship Via code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                ' The domestic and foreign ship-via codes share the ORD SHIP_VIA list.
                .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "PayFrequencyCode"
                .ColumnName = "PAY_FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                ' PayFrequencyCode is mapped to the PAY_FREQUENCY_CODE column. The transient
                ' SubsystemBasedPayFrequencyCode further down is a separate property with no
                ' column.
                .Caption = "Pay Frequency"
                .Description = "This code property displays the Pay Frequency code."
                .AccessModifier = AccessModifiers.Public
                ' PayFrequencyCode and AuditTypeCode name only a Type, with no Subsystem
                ' parameter.
                .Parameters.Add(New CodeParameter("Type", "PAY_FREQUENCY", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "AuditTypeCode"
                .ColumnName = "AUDIT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Audit Type"
                .Description = "This code property displays the Audit Type code."
                .AccessModifier = AccessModifiers.Public
                ' Like PayFrequencyCode, this property names a Type only. Which subsystem, if any,
                ' applies is left to the code lookup.
                .Parameters.Add(New CodeParameter("Type", "AUDIT_TYPE", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                ' The rate structure is typed as RateStructureList, not AppCode, so it takes no
                ' code-list parameters.
                .Type = GetType(CALNENIX.API.Core.RateStructureList)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Rate Structure."
                ' RateStructure is the second key part and, like RateCode, is read-only on update.
                .KeyPosition = 2
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
            End With
            ' RateStructure is added after the key part with position 3. Position 2 comes from
            ' KeyPosition, not from the order of adding.
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                ' Same RateStructureList type as RateStructure, but optional, not part of the key
                ' and writable on update.
                .Name = "RenewAsRateStructure"
                .ColumnName = "RENEW_AS_RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(CALNENIX.API.Core.RateStructureList)
                .Caption = "Renew as Rate Structure"
                .Description = "This code property displays the Renew As Rate Structure."
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "PremiumTypeCode"
                .ColumnName = "PREMIUM_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Premium Type Code"
                .Description = "This code property displays the Premium Type code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                ' PremiumTypeCode takes its values from the ORD PREMIUM_TYPE list and is not
                ' required.
                .Parameters.Add(New CodeParameter("Type", "PREMIUM_TYPE", False))
            End With
            Schema.Add(cPropertyInfo)

            cPropertyInfo = New CodePropertyInfo
            With cPropertyInfo
                .Name = "DefaultForeignShipViaCode"
                .ColumnName = "DEFAULT_FOREIGN_SHIP_VIA_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.FieldProperty
                .Type = GetType(AppCode)
                .Caption = "Foreign Ship-Via"
                ' The Description repeats the caption text, unlike the other code properties,
                ' whose descriptions are full sentences.
                .Description = "Foreign Ship-Via"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
            End With
            ' DefaultForeignShipViaCode is the last code property. The list properties follow it.
            Schema.Add(cPropertyInfo)

            'List Property Infos
            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "FundRaisingAppealPremiums"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremiums)
                .PropertyType = PropertyTypeEnum.ListProperty
                ' The caption is an empty string for this list, for MembershipRateSubscriptions
                ' and for CancelFees. PricingList, Product and Orders carry captions.
                .Caption = ""
                .Description = "This list property displays the fundraising appeal premiums."
                .IsValueType = False
                ' Type and TargetCollectionInterface name the same collection interface here.
                ' Product differs: its Type is the item interface IProduct, while its target is
                ' IProducts.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremiums)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each pair links a key part of the rate to the property of the same name on the
                ' premium rows. All three pairs are needed to reach the full key.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                ' Every RelationshipPair in this schema is built with True and
                ' ValuePropogationFlags.AfterSave. A pair added later with other arguments would
                ' differ from all the rest.
                .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, ValuePropogationFlags.AfterSave))
                ' OwnWrite is the type set on this list and on MembershipRateSubscriptions,
                ' CancelFees and PricingList. Product and Orders use WeakReference.
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnWrite
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "MembershipRateSubscriptions"
                .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the rates for membership subscriptions."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The three pairs match the rate's ProductId, RateStructure and RateCode to
                ' properties of the same names on the subscription rows.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, ValuePropogationFlags.AfterSave))
                ' AutoDelete is set on this list and on PricingList only.
                ' FundRaisingAppealPremiums and CancelFees are also OwnWrite lists but carry no
                ' AutoDelete, so changing it on one list leaves the others as they are.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnWrite
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                ' The transient IsCancellationFeeExists flag further down is a separate property,
                ' and nothing in this schema sets it from this list.
                .Name = "CancelFees"
                .Type = GetType(CALNENIX.API.ProductInfo.IProductCancelFees)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the cancellation fees for the given rate code."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductCancelFees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, ValuePropogationFlags.AfterSave))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnWrite
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "PricingList"
                .Type = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "PricingList"
                ' Joined on all three key parts like the other owned lists, and one of the two
                ' lists with AutoDelete set.
                .Description = "This list property displays the pricing list for the given rate codes."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, ValuePropogationFlags.AfterSave))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnWrite
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "Product"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Product"
                .Description = "This list property displays the product associated with the given rate code."
                .IsValueType = False
                ' The target is the collection interface IProducts, while Type is the single item
                ' interface IProduct, unlike every other list here.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Only ProductId is paired, so the relationship does not use RateStructure or
                ' RateCode.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                ' Product is joined on ProductId alone and is a weak reference. It is the only
                ' list here with MaxOccurs 1; the owned lists above join on the full three-part
                ' key.
                .Relationship.RelationshipType = RelationshipTypeEnum.WeakReference
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "Orders"
                ' Typed as order details rather than orders, although the property is named
                ' Orders.
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Orders"
                .Description = "This list property displays the orders associated with the given rate code."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, ValuePropogationFlags.AfterSave))
                .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.AfterSave))
                ' Orders are a weak reference rather than an OwnWrite list like premiums,
                ' subscriptions, fees and pricing. The pairs here list RateCode before
                ' RateStructure, but together they still cover all three key parts.
                .Relationship.RelationshipType = RelationshipTypeEnum.WeakReference
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            ' From here on the properties have no ColumnName, so none of them maps to a column of
            ' PRODUCT_RATE_CODE.
            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                ' First of the values with no column. Its default of True is set last in the
                ' block, after the access modifier, unlike the other Boolean blocks.
                .Name = "IsRateStructureValid"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Is Rate Structure Valid"
                .Description = "This transient property is TRUE if the rate structure has been validated."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' Defaults to True, so a rate counts as validated until something sets it to
                ' False.
                .DefaultValue = True
            End With
            Schema.Add(bPropertyInfo)

            oPropertyInfo = New ObjectValuePropertyInfo
            With oPropertyInfo
                .Name = "RateCodeList"
                ' Holds an ICodeList object rather than a single code, yet is marked IsValueType
                ' True like the other object-valued transient properties.
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Rate Code List"
                .Description = "This transient property displays the rate code list."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(oPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "IsOrderExistsForRate"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Exists"
                ' IsOrderExistsForRate is separate from the Orders list above, and no rule here
                ' derives one from the other.
                .Description = "This transient property is TRUE if an order exists for the created rate code."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' Defaults to False, so a new rate reports no order until the value is set.
                .DefaultValue = False
            End With
            Schema.Add(bPropertyInfo)

            bPropertyInfo = New BooleanValuePropertyInfo
            With bPropertyInfo
                .Name = "IsCancellationFeeExists"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' The caption repeats the property name, unlike most captions in this schema,
                ' which use readable words.
                .Caption = "IsCancellationFeeExists"
                .Description = "This transient property is TRUE if a cancellation fee exists."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            Schema.Add(bPropertyInfo)

            oPropertyInfo = New ObjectValuePropertyInfo
            With oPropertyInfo
                .Name = "ComponentPackage"
                ' Typed IProduct, the same interface as the Product list's Type, but held as a
                ' single object value with no relationship pairs.
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Component Package"
                .Description = "This transient property displays the component package."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(oPropertyInfo)

            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                .Name = "RateCodeDescriptionDisplay"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' Shares the caption Rate Code with the RateCode key property, so both show the
                ' same label.
                .Caption = "Rate Code"
                .Description = "This transient property displays the rate code description irrespective of the rate code is active or not."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(propertyInfo)

            oPropertyInfo = New ObjectValuePropertyInfo
            With oPropertyInfo
                .Name = "RateCodeDisplayList"
                ' Same ICodeList type as RateCodeList, kept as a second, independent transient
                ' value.
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "RateCodeDisplayList"
                .Description = "This transient property displays the rate code list for all active flag Rate Code or with out considering active flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(oPropertyInfo)

            oPropertyInfo = New ObjectValuePropertyInfo
            With oPropertyInfo
                .Name = "SubsystemBasedPayFrequencyCode"
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "SubsystemBasedPayFrequencyCode"
                ' The Description is an empty string here and for Subsystem below, so those two
                ' properties have no descriptive text.
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(oPropertyInfo)

            propertyInfo = New StringValuePropertyInfo
            With propertyInfo
                ' A plain string with no ColumnName and no length limit. It is the last property
                ' added before the schema is registered.
                .Name = "Subsystem"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subsystem"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(propertyInfo)

            ' The schema is registered only after every property info has been added to it.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the item type, not of this collection, resolved
        ''' through the same interface lookup as InitializeClass.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so it can be called without a collection instance. The item type is resolved
            ' again on every call, and the result is not stored.
            Dim mi As System.Reflection.MethodInfo
            ' If the interface lookup yields Nothing, the GetMethod call on the next line raises
            ' NullReferenceException.
            Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductRateCode))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base type of
            ' the item type be found as well. Because GetMethod looks up by name only, overloads
            ' of that name would raise AmbiguousMatchException.
            mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or _
                System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
            ' If the item type has no such method, its standard TypeDescriptor properties are
            ' returned instead.
            If mi Is Nothing Then
                ' TypeDescriptor.GetProperties describes the item type's public properties, so the
                ' result does not include the schema's captions or ranges.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The method is called as a static member with no arguments, so it must take no
                ' parameters.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region   ' Schema

    End Class  ' ProductRateCodes

End Namespace
