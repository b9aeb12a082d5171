Namespace OrderInfo
    ''' <summary>
    ''' A collection of Order Employee History View objects
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of Order Employee History View objects")> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.ListBindable(True)> _
    Public Class OrderEmployeeHistoryViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderEmployeeHistoryViewList
        ''' <summary>
        ''' Parameterless constructor. InitializeClass supplies the default list name only when no
        ''' name has been given, so this form ends up named OrderEmployeeHistoryViewList.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the list to an organization and an organization unit. The view also exposes these
        ''' as ORG_ID and ORG_UNIT_ID, each uppercased and at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the list as a named child of ParentObject. InitializeClass assigns a name only
        ''' when Name is empty, so the name passed here is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute. This class declares no
        ''' fields of its own, so all restored state comes from the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up the list's identity. Each interface must be assigned before its
        ''' App.GetAPITypeForInterface lookup, because the lookup takes it as input.
        ''' InitializeSchema later reads _ListInterface as well.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name applies only when none was supplied, so a name from the (Name,
            ' ParentObject) constructor is not overwritten.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderEmployeeHistoryViewList"
            End If
            Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.OrderInfo
            Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderEmployeeHistoryViewList)
            ' The concrete list type comes from App's interface mapping rather than being fixed
            ' here, so it need not be this class.
            Me._ListType = App.GetAPITypeForInterface(_ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView)
            ' Same lookup for items. PropertyDescriptors below resolves the item type through the
            ' same mapping, so both see the same concrete type.
            Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Hides the base indexer to return the typed interface. An index outside 0 to Count - 1
        ''' returns Nothing instead of raising, so callers must test for Nothing. With 3 items,
        ''' indexes 0, 1 and 2 return rows, while 3 or -1 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView
            Get

                ' And evaluates both comparisons, which is harmless here since neither has side
                ' effects.
                If (nIndex >= 0 And nIndex < Items.Count) Then

                    Return MyBase.Item(nIndex)

                End If

                Return Nothing

            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one order line and record type. Filter.Reset comes first so that
        ''' criteria left from an earlier Fill do not combine with these.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal RecordType As String, ByVal OrderLineNumber As Decimal, ByVal OpenBalance As String)

            Filter.Reset()
            ' The filter keys are the schema property names OrderNumber, OrderLineNumber,
            ' OpenBalance and RecordType. Renaming any of those properties in InitializeSchema
            ' must be matched here. These four are also the only properties given a KeyPosition.
            Filter.Add("OrderNumber", OrderNumber)
            ' OrderLineNumber is passed as a Decimal to match its DecimalValuePropertyInfo in the
            ' schema, whose range is -999 to 999.
            Filter.Add("OrderLineNumber", OrderLineNumber)
            Filter.Add("OpenBalance", OpenBalance)
            Filter.Add("RecordType", RecordType)
            ' The parameterless Fill runs the query with the filter just built.
            Fill()

        End Sub

        ''' <summary>
        ''' Returns the new item's index, computed as Count - 1 after adding. Adding to a list of 4
        ''' items makes Count 5 and returns 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView) As Integer

            MyBase.Add(Item)
            Return MyBase.Count - 1

        End Function

        ''' <summary>
        ''' Shadows the base AddNew only to narrow the return type to the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Builds a new item through BaseCreateNew and marks it new. Whatever BaseCreateNew set,
        ''' the returned object has IsNewObjectFlag = True.
        ''' </summary>
        Public Overloads Function CreateNew() As Global.CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView
            Dim NewObject As Global.CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew

            NewObject.IsNewObjectFlag = True

            ' The IBusinessObject is returned as the item interface by implicit conversion. This
            ' raises InvalidCastException at run time if the mapped item type does not implement
            ' IOrderEmployeeHistoryView.
            Return NewObject

        End Function

        ''' <summary>
        ''' Typed overload that forwards to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Declares the column metadata for the ORD_EMPLOYEE_ORDER_HISTORY_VW view. Each property
        ''' gives its name, column, .NET type, caption and constraints. The XML line above each
        ''' block records similar settings, but the assignments below are what take effect where the
        ''' two differ.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

            ' The schema name is the list interface's full name, so it depends on InitializeClass
            ' having set _ListInterface first.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Order Employee History View"
            Schema.TableName = "ORD_EMPLOYEE_ORDER_HISTORY_VW"
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            ' <property datatype="Date" name="OrderDate" column="ORDER_DATE" type="date" dbtype="datetime" iskey="false" generateProperty="true" autoIncrement="false" displayname="Order Date" required="true" description="This value property displays the order date." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides=""/>
            Dim OrderDate As New CALNENIX.API.Core.DateValuePropertyInfo()
            OrderDate.Name = "OrderDate"
            OrderDate.ColumnName = "ORDER_DATE"
            OrderDate.Type = GetType(Date)
            OrderDate.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrderDate.Caption = "Order Date"
            OrderDate.Description = "This value property displays the order date."
            OrderDate.IsValueType = True
            ' Required and typed as Date with TypeRef datetime. CycleBeginDate below uses the same
            ' types but is optional.
            OrderDate.IsRequired = True
            OrderDate.AccessModifier = Enumerations.AccessModifiers.Public
            OrderDate.TypeRef = "datetime"
            Schema.Add(OrderDate)

            ' <property datatype="String" name="ParentProduct" column="PARENT_PRODUCT" type="string" dbtype="PRODUCT_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Parent Product" required="true" description="This value property displays the parent product." localizable="false" maxlength="24" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim ParentProduct As New CALNENIX.API.Core.StringValuePropertyInfo()
            ParentProduct.Name = "ParentProduct"
            ParentProduct.ColumnName = "PARENT_PRODUCT"
            ParentProduct.Type = GetType(String)
            ParentProduct.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ParentProduct.Caption = "Parent Product"
            ParentProduct.Description = "This value property displays the parent product."
            ParentProduct.IsValueType = True
            ParentProduct.IsRequired = True
            ' Product codes hold at most 24 characters, and ProductCode below has the same limit
            ' and TypeRef.
            ParentProduct.MaxLength = 24
            ParentProduct.AccessModifier = Enumerations.AccessModifiers.Public
            ParentProduct.TypeRef = "PRODUCT_CODE"
            Schema.Add(ParentProduct)

            ' <property datatype="String" name="ProductCode" column="PRODUCT_CODE" type="string" dbtype="PRODUCT_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Product Code" required="true" description="This value property displays the product code." localizable="false" maxlength="24" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="False" />
            Dim ProductCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            ProductCode.Name = "ProductCode"
            ProductCode.ColumnName = "PRODUCT_CODE"
            ProductCode.Type = GetType(String)
            ProductCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ProductCode.Caption = "Product Code"
            ProductCode.Description = "This value property displays the product code."
            ProductCode.IsValueType = True
            ProductCode.IsRequired = True
            ProductCode.MaxLength = 24
            ProductCode.AccessModifier = Enumerations.AccessModifiers.Public
            ProductCode.TypeRef = "PRODUCT_CODE"
            Schema.Add(ProductCode)

            ' <property datatype="String" name="Subsystem" column="SUBSYSTEM" type="string" dbtype="SUBSYSTEM_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Subsystem" required="true" description="This value property displays the subsystem." localizable="false" maxlength="4" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="false" />
            Dim Subsystem As New CALNENIX.API.Core.StringValuePropertyInfo()
            Subsystem.Name = "Subsystem"
            Subsystem.ColumnName = "SUBSYSTEM"
            Subsystem.Type = GetType(String)
            Subsystem.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            Subsystem.Caption = "Subsystem"
            Subsystem.Description = "This value property displays the subsystem."
            Subsystem.IsValueType = True
            Subsystem.IsRequired = True
            ' Subsystem values are at most 4 characters and are uppercased.
            Subsystem.MaxLength = 4
            Subsystem.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            Subsystem.AccessModifier = Enumerations.AccessModifiers.Public
            Subsystem.TypeRef = "SUBSYSTEM_CODE"
            Schema.Add(Subsystem)

            ' <property datatype="String" name="ShortName" column="SHORT_NAME" type="string" dbtype="MEDIUM_DESCRIPTION" iskey="false" generateProperty="true" autoIncrement="false" displayname="Product Name" required="true" description="This value property displays the product 'short name.'" localizable="false" maxlength="50" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="false" />
            Dim ShortName As New CALNENIX.API.Core.StringValuePropertyInfo()
            ShortName.Name = "ShortName"
            ShortName.ColumnName = "SHORT_NAME"
            ShortName.Type = GetType(String)
            ShortName.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ' The caption reads Product Name while the property and column are ShortName and
            ' SHORT_NAME. Bindings go by Name, and screens show Caption.
            ShortName.Caption = "Product Name"
            ShortName.Description = "This value property displays the product 'short name.'"
            ShortName.IsValueType = True
            ShortName.IsRequired = True
            ShortName.MaxLength = 50
            ShortName.AccessModifier = Enumerations.AccessModifiers.Public
            ShortName.TypeRef = "MEDIUM_DESCRIPTION"
            Schema.Add(ShortName)

            ' <property datatype="String" name="OrderNumber" column="ORDER_NO" type="string" dbtype="ORDER_NO" keyPosition="1"  generateProperty="true" autoIncrement="false" displayname="Order Number" required="true" description="This value property displays the order number." localizable="false" maxlength="10" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" prefix="1" overrides="" />
            Dim OrderNumber As New CALNENIX.API.Core.StringValuePropertyInfo()
            OrderNumber.Name = "OrderNumber"
            OrderNumber.ColumnName = "ORDER_NO"
            OrderNumber.Type = GetType(String)
            OrderNumber.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrderNumber.Caption = "Order Number"
            OrderNumber.Description = "This value property displays the order number."
            OrderNumber.IsValueType = True
            OrderNumber.IsRequired = True
            ' OrderNumber has key position 1, OrderLineNumber 2 and OpenBalance 3. RecordType also
            ' declares position 1.
            OrderNumber.KeyPosition = 1
            ' At most 10 characters, left-padded with "0". PaddingPrefix "1" is set only here; the
            ' customer ID and invoice number fields use an empty prefix.
            OrderNumber.MaxLength = 10
            OrderNumber.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            OrderNumber.PaddingCharacter = "0"
            OrderNumber.PaddingPrefix = "1"
            OrderNumber.AccessModifier = Enumerations.AccessModifiers.Public
            OrderNumber.TypeRef = "ORDER_NO"
            Schema.Add(OrderNumber)

            ' <property datatype="Decimal" name="OrderLineNumber" column="ORDER_LINE_NO" type="numeric" dbtype="numeric" keyPosition="2"  generateProperty="true" autoIncrement="false" displayname="Line" required="true" description="This value property displays the order line number." localizable="false" maxlength="0" scale="0" minvalue="-999" maxvalue="999" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides=""  />
            Dim OrderLineNumber As New CALNENIX.API.Core.DecimalValuePropertyInfo()
            OrderLineNumber.Name = "OrderLineNumber"
            OrderLineNumber.ColumnName = "ORDER_LINE_NO"
            OrderLineNumber.Type = GetType(Decimal)
            OrderLineNumber.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrderLineNumber.Caption = "Line"
            OrderLineNumber.Description = "This value property displays the order line number."
            OrderLineNumber.IsValueType = True
            OrderLineNumber.IsRequired = True
            OrderLineNumber.KeyPosition = 2
            ' The range is -999 to 999, so at most three digits either side of zero.
            OrderLineNumber.MinValue = -999
            OrderLineNumber.MaxValue = 999
            OrderLineNumber.AccessModifier = Enumerations.AccessModifiers.Public
            OrderLineNumber.TypeRef = "numeric"
            Schema.Add(OrderLineNumber)

            ' <property datatype="String" name="ActualTotalAmount" column="ACTUAL_TOTAL_AMOUNT" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Actual Total Amount" required="false" description="This value property displays the actual total amount." localizable="false" maxlength="8000" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim ActualTotalAmount As New CALNENIX.API.Core.StringValuePropertyInfo()
            ActualTotalAmount.Name = "ActualTotalAmount"
            ActualTotalAmount.ColumnName = "ACTUAL_TOTAL_AMOUNT"
            ' Amounts are held as String with up to 8000 characters, not as numbers, so sorting or
            ' summing them needs a conversion first. The same holds for OpenBalance and
            ' BalLessDefinitionReceipt. None of the three is required.
            ActualTotalAmount.Type = GetType(String)
            ActualTotalAmount.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ActualTotalAmount.Caption = "Actual Total Amount"
            ActualTotalAmount.Description = "This value property displays the actual total amount."
            ActualTotalAmount.IsValueType = True
            ActualTotalAmount.MaxLength = 8000
            ActualTotalAmount.AccessModifier = Enumerations.AccessModifiers.Public
            ActualTotalAmount.TypeRef = "varchar"
            Schema.Add(ActualTotalAmount)

            ' <property datatype="String" name="OpenBalance" column="OPEN_BALANCE" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Open Balance" required="false" description="This value property displays the open balence." localizable="false" maxlength="8000" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim OpenBalance As New CALNENIX.API.Core.StringValuePropertyInfo()
            OpenBalance.Name = "OpenBalance"
            OpenBalance.ColumnName = "OPEN_BALANCE"
            OpenBalance.Type = GetType(String)
            OpenBalance.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OpenBalance.Caption = "Open Balance"
            OpenBalance.Description = "This value property displays the open balence."
            OpenBalance.IsValueType = True
            ' OpenBalance is optional, so a row may have no value here even though Fill filters on
            ' it.
            OpenBalance.KeyPosition = 3
            OpenBalance.MaxLength = 8000
            OpenBalance.AccessModifier = Enumerations.AccessModifiers.Public
            OpenBalance.TypeRef = "varchar"
            Schema.Add(OpenBalance)

            ' <property datatype="String" name="BalLessDefinitionReceipt" column="BAL_LESS_DEF_RCPT" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Balance Less Deferred Receipt" required="false" description="This value property displays the balance after having subtracted the deferred receipt." localizable="false" maxlength="8000" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim BalLessDefinitionReceipt As New CALNENIX.API.Core.StringValuePropertyInfo()
            BalLessDefinitionReceipt.Name = "BalLessDefinitionReceipt"
            BalLessDefinitionReceipt.ColumnName = "BAL_LESS_DEF_RCPT"
            BalLessDefinitionReceipt.Type = GetType(String)
            BalLessDefinitionReceipt.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            BalLessDefinitionReceipt.Caption = "Balance Less Deferred Receipt"
            BalLessDefinitionReceipt.Description = "This value property displays the balance after having subtracted the deferred receipt."
            BalLessDefinitionReceipt.IsValueType = True
            BalLessDefinitionReceipt.MaxLength = 8000
            BalLessDefinitionReceipt.AccessModifier = Enumerations.AccessModifiers.Public
            BalLessDefinitionReceipt.TypeRef = "varchar"
            Schema.Add(BalLessDefinitionReceipt)

            ' <property datatype="String" name="BillMasterCustomerId" column="BILL_MASTER_CUSTOMER_ID" type="string" dbtype="CUSTOMER_ID" iskey="false" generateProperty="true" autoIncrement="false" displayname="Bill-To ID" required="true" description="This value property displays the bill-to customer ID." localizable="false" maxlength="8" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" prefix="" overrides="" />
            Dim BillMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo()
            BillMasterCustomerId.Name = "BillMasterCustomerId"
            BillMasterCustomerId.ColumnName = "BILL_MASTER_CUSTOMER_ID"
            BillMasterCustomerId.Type = GetType(String)
            BillMasterCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            BillMasterCustomerId.Caption = "Bill-To ID"
            BillMasterCustomerId.Description = "This value property displays the bill-to customer ID."
            BillMasterCustomerId.IsValueType = True
            BillMasterCustomerId.IsRequired = True
            ' MaxLength comes from the runtime parameter CustomerIDLength rather than a fixed
            ' number, so the limit follows configuration; the 8 in the XML line is not used.
            ' ShipMasterCustomerId and EmployerMasterCustomerId take their limit the same way.
            BillMasterCustomerId.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            ' Customer IDs are uppercased and left-padded with "0" using an empty prefix. The
            ' ship-to and employer IDs follow the same rules.
            BillMasterCustomerId.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            BillMasterCustomerId.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            BillMasterCustomerId.PaddingCharacter = "0"
            BillMasterCustomerId.PaddingPrefix = ""
            BillMasterCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            BillMasterCustomerId.TypeRef = "CUSTOMER_ID"
            Schema.Add(BillMasterCustomerId)

            ' <property datatype="Int32" name="BillSubCustomerId" column="BILL_SUB_CUSTOMER_ID" type="int" dbtype="SUB_SEQUENCE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Sub ID" required="true" description="This value property displays the bill-to subcustomer ID." localizable="false" maxlength="0" scale="0" minvalue="-999" maxvalue="999" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="" overrides="" />
            Dim BillSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo()
            BillSubCustomerId.Name = "BillSubCustomerId"
            BillSubCustomerId.ColumnName = "BILL_SUB_CUSTOMER_ID"
            BillSubCustomerId.Type = GetType(Integer)
            BillSubCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            BillSubCustomerId.Caption = "Sub ID"
            BillSubCustomerId.Description = "This value property displays the bill-to subcustomer ID."
            BillSubCustomerId.IsValueType = True
            BillSubCustomerId.IsRequired = True
            ' Sub IDs range from -999 to 999. The bill-to and ship-to sub IDs share the caption
            ' "Sub ID", so only Name tells them apart.
            BillSubCustomerId.MinValue = -999
            BillSubCustomerId.MaxValue = 999
            BillSubCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            BillSubCustomerId.TypeRef = "SUB_SEQUENCE"
            Schema.Add(BillSubCustomerId)

            ' <property datatype="String" name="ShipMasterCustomerId" column="SHIP_MASTER_CUSTOMER_ID" type="string" dbtype="CUSTOMER_ID" iskey="false" generateProperty="true" autoIncrement="false" displayname="Ship-To ID" required="true" description="This value property displays the ship-to customer ID." localizable="false" maxlength="8" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides=""/>
            Dim ShipMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo()
            ShipMasterCustomerId.Name = "ShipMasterCustomerId"
            ShipMasterCustomerId.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            ShipMasterCustomerId.Type = GetType(String)
            ShipMasterCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ShipMasterCustomerId.Caption = "Ship-To ID"
            ShipMasterCustomerId.Description = "This value property displays the ship-to customer ID."
            ShipMasterCustomerId.IsValueType = True
            ShipMasterCustomerId.IsRequired = True
            ShipMasterCustomerId.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            ShipMasterCustomerId.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ShipMasterCustomerId.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            ShipMasterCustomerId.PaddingCharacter = "0"
            ShipMasterCustomerId.PaddingPrefix = ""
            ShipMasterCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            ShipMasterCustomerId.TypeRef = "CUSTOMER_ID"
            Schema.Add(ShipMasterCustomerId)

            ' <property datatype="Int32" name="ShipSubCustomerId" column="SHIP_SUB_CUSTOMER_ID" type="int" dbtype="SUB_SEQUENCE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Sub ID" required="true" description="This value property displays the ship-to subcustomer ID." localizable="false" maxlength="0" scale="0" minvalue="-999" maxvalue="999" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="" overrides="" />
            Dim ShipSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo()
            ShipSubCustomerId.Name = "ShipSubCustomerId"
            ShipSubCustomerId.ColumnName = "SHIP_SUB_CUSTOMER_ID"
            ShipSubCustomerId.Type = GetType(Integer)
            ShipSubCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ShipSubCustomerId.Caption = "Sub ID"
            ShipSubCustomerId.Description = "This value property displays the ship-to subcustomer ID."
            ShipSubCustomerId.IsValueType = True
            ShipSubCustomerId.IsRequired = True
            ShipSubCustomerId.MinValue = -999
            ShipSubCustomerId.MaxValue = 999
            ShipSubCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            ShipSubCustomerId.TypeRef = "SUB_SEQUENCE"
            Schema.Add(ShipSubCustomerId)

            ' <property datatype="String" name="LineStatusDescription" column="LINE_STATUS_DESC" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Line Status" required="false" description="This value property displays the line status description." localizable="false" maxlength="8000" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim LineStatusDescription As New CALNENIX.API.Core.StringValuePropertyInfo()
            LineStatusDescription.Name = "LineStatusDescription"
            LineStatusDescription.ColumnName = "LINE_STATUS_DESC"
            LineStatusDescription.Type = GetType(String)
            LineStatusDescription.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            LineStatusDescription.Caption = "Line Status"
            LineStatusDescription.Description = "This value property displays the line status description."
            LineStatusDescription.IsValueType = True
            LineStatusDescription.MaxLength = 8000
            LineStatusDescription.AccessModifier = Enumerations.AccessModifiers.Public
            LineStatusDescription.TypeRef = "varchar"
            Schema.Add(LineStatusDescription)

            ' <property datatype="String" name="FulfillStatusDescription" column="FULFILL_STATUS_DESC" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Fulfill Status" required="false" description="This value property displays the fulfill status description." localizable="false" maxlength="8000" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim FulfillStatusDescription As New CALNENIX.API.Core.StringValuePropertyInfo()
            FulfillStatusDescription.Name = "FulfillStatusDescription"
            FulfillStatusDescription.ColumnName = "FULFILL_STATUS_DESC"
            FulfillStatusDescription.Type = GetType(String)
            FulfillStatusDescription.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            FulfillStatusDescription.Caption = "Fulfill Status"
            FulfillStatusDescription.Description = "This value property displays the fulfill status description."
            FulfillStatusDescription.IsValueType = True
            FulfillStatusDescription.MaxLength = 8000
            FulfillStatusDescription.AccessModifier = Enumerations.AccessModifiers.Public
            FulfillStatusDescription.TypeRef = "varchar"
            Schema.Add(FulfillStatusDescription)

            ' <property datatype="String" name="InvoiceNumber" column="INVOICE_NO" type="string" dbtype="INVOICE_NO" iskey="false" generateProperty="true" autoIncrement="false" displayname="Invoice Number" required="false" description="This value property displays the invoice number." localizable="false" maxlength="10" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" prefix="" overrides="" />
            Dim InvoiceNumber As New CALNENIX.API.Core.StringValuePropertyInfo()
            InvoiceNumber.Name = "InvoiceNumber"
            InvoiceNumber.ColumnName = "INVOICE_NO"
            InvoiceNumber.Type = GetType(String)
            InvoiceNumber.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            InvoiceNumber.Caption = "Invoice Number"
            InvoiceNumber.Description = "This value property displays the invoice number."
            InvoiceNumber.IsValueType = True
            ' Invoice numbers are at most 10 characters like order numbers, are left-padded with
            ' "0", carry no prefix, and are optional.
            InvoiceNumber.MaxLength = 10
            InvoiceNumber.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            InvoiceNumber.PaddingCharacter = "0"
            InvoiceNumber.PaddingPrefix = ""
            InvoiceNumber.AccessModifier = Enumerations.AccessModifiers.Public
            InvoiceNumber.TypeRef = "INVOICE_NO"
            Schema.Add(InvoiceNumber)

            ' <property datatype="String" name="OrganizationId" column="ORG_ID" type="string" dbtype="ORG" iskey="false" generateProperty="true" autoIncrement="false" displayname="Organization" required="true" description="This value property displays the organization ID." localizable="false" maxlength="8" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
            OrganizationId.Name = "OrganizationId"
            OrganizationId.ColumnName = "ORG_ID"
            OrganizationId.Type = GetType(String)
            OrganizationId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrganizationId.Caption = "Organization"
            OrganizationId.Description = "This value property displays the organization ID."
            OrganizationId.IsValueType = True
            OrganizationId.IsRequired = True
            ' Organization and unit IDs are both at most 8 characters, required and uppercased.
            OrganizationId.MaxLength = 8
            OrganizationId.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            OrganizationId.AccessModifier = Enumerations.AccessModifiers.Public
            OrganizationId.TypeRef = "ORG"
            Schema.Add(OrganizationId)

            ' <property datatype="String" name="OrganizationUnitId" column="ORG_UNIT_ID" type="string" dbtype="ORG" iskey="false" generateProperty="true" autoIncrement="false" displayname="Org Unit" required="true" description="This value property displays the Org Unit Id." localizable="false" maxlength="8" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="true" />
            Dim OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
            OrganizationUnitId.Name = "OrganizationUnitId"
            OrganizationUnitId.ColumnName = "ORG_UNIT_ID"
            OrganizationUnitId.Type = GetType(String)
            OrganizationUnitId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrganizationUnitId.Caption = "Org Unit"
            OrganizationUnitId.Description = "This value property displays the Org Unit Id."
            OrganizationUnitId.IsValueType = True
            OrganizationUnitId.IsRequired = True
            OrganizationUnitId.MaxLength = 8
            OrganizationUnitId.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            OrganizationUnitId.AccessModifier = Enumerations.AccessModifiers.Public
            OrganizationUnitId.TypeRef = "ORG"
            Schema.Add(OrganizationUnitId)

            ' <property datatype="String" name="FulfillStatusCode" column="FULFILL_STATUS_CODE" type="string" dbtype="CODE_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Fulfill Status" required="false" description="This value property displays the fulfill status code." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="true" readonlyUpdate="true" visible="true" hidden="false" overrides="" />
            Dim FulfillStatusCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            FulfillStatusCode.Name = "FulfillStatusCode"
            FulfillStatusCode.ColumnName = "FULFILL_STATUS_CODE"
            FulfillStatusCode.Type = GetType(String)
            FulfillStatusCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            FulfillStatusCode.Caption = "Fulfill Status"
            FulfillStatusCode.Description = "This value property displays the fulfill status code."
            FulfillStatusCode.IsValueType = True
            ' Status and type codes are uppercased but have no MaxLength set. The same applies to
            ' LineStatusCode, OrderStatusCode and ProductTypeCode.
            FulfillStatusCode.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            FulfillStatusCode.AccessModifier = Enumerations.AccessModifiers.Public
            FulfillStatusCode.TypeRef = "CODE_CODE"
            Schema.Add(FulfillStatusCode)

            ' <property datatype="String" name="LineStatusCode" column="LINE_STATUS_CODE" type="string" dbtype="CODE_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Line Status" required="false" description="This value property displays the line status code." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="true" readonlyUpdate="true" visible="true" hidden="false" overrides="" />
            Dim LineStatusCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            LineStatusCode.Name = "LineStatusCode"
            LineStatusCode.ColumnName = "LINE_STATUS_CODE"
            LineStatusCode.Type = GetType(String)
            LineStatusCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            LineStatusCode.Caption = "Line Status"
            LineStatusCode.Description = "This value property displays the line status code."
            LineStatusCode.IsValueType = True
            LineStatusCode.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            LineStatusCode.AccessModifier = Enumerations.AccessModifiers.Public
            LineStatusCode.TypeRef = "CODE_CODE"
            Schema.Add(LineStatusCode)

            ' <property datatype="String" name="OrderStatusCode" column="ORDER_STATUS_CODE" type="string" dbtype="CODE_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Order Status" required="false" description="This value property displays the order status code." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim OrderStatusCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            OrderStatusCode.Name = "OrderStatusCode"
            OrderStatusCode.ColumnName = "ORDER_STATUS_CODE"
            OrderStatusCode.Type = GetType(String)
            OrderStatusCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrderStatusCode.Caption = "Order Status"
            OrderStatusCode.Description = "This value property displays the order status code."
            OrderStatusCode.IsValueType = True
            OrderStatusCode.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            OrderStatusCode.AccessModifier = Enumerations.AccessModifiers.Public
            OrderStatusCode.TypeRef = "CODE_CODE"
            Schema.Add(OrderStatusCode)

            ' <property datatype="Int32" name="ProductId" column="PRODUCT_ID" type="long" dbtype="NUMERIC_ID" iskey="false" generateProperty="true" autoIncrement="false" displayname="Product ID" required="false" description="This value property displays the product ID." localizable="false" maxlength="0" scale="0" minvalue="0" maxvalue="999999999999" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim ProductId As New CALNENIX.API.Core.LongValuePropertyInfo()
            ProductId.Name = "ProductId"
            ProductId.ColumnName = "PRODUCT_ID"
            ' Long rather than Integer, because the maximum 999,999,999,999 has 12 digits and
            ' exceeds Int32's 2,147,483,647. AdvContractID uses the same type and range. Both are
            ' optional, with a minimum of 0.
            ProductId.Type = GetType(Long)
            ProductId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ProductId.Caption = "Product ID"
            ProductId.Description = "This value property displays the product ID."
            ProductId.IsValueType = True
            ProductId.MinValue = 0
            ProductId.MaxValue = 999999999999
            ProductId.AccessModifier = Enumerations.AccessModifiers.Public
            ProductId.TypeRef = "NUMERIC_ID"
            Schema.Add(ProductId)

            ' <property datatype="Date" name="CycleBeginDate" column="CYCLE_BEGIN_DATE" type="date" dbtype="datetime" iskey="false" generateProperty="true" autoIncrement="false" displayname="Cycle Begin Date" required="false" description="This value property displays the cycle begin date." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim CycleBeginDate As New CALNENIX.API.Core.DateValuePropertyInfo()
            CycleBeginDate.Name = "CycleBeginDate"
            CycleBeginDate.ColumnName = "CYCLE_BEGIN_DATE"
            CycleBeginDate.Type = GetType(Date)
            CycleBeginDate.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            CycleBeginDate.Caption = "Cycle Begin Date"
            CycleBeginDate.Description = "This value property displays the cycle begin date."
            CycleBeginDate.IsValueType = True
            CycleBeginDate.AccessModifier = Enumerations.AccessModifiers.Public
            CycleBeginDate.TypeRef = "datetime"
            Schema.Add(CycleBeginDate)

            ' <property datatype="String" name="CustomerName" column="LABEL_NAME" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="" required="false" description="This value property displays the customer's name." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim CustomerName As New CALNENIX.API.Core.StringValuePropertyInfo()
            CustomerName.Name = "CustomerName"
            CustomerName.ColumnName = "LABEL_NAME"
            CustomerName.Type = GetType(String)
            CustomerName.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ' The caption is left empty. The data comes from LABEL_NAME while the property is
            ' CustomerName.
            CustomerName.Caption = ""
            CustomerName.Description = "This value property displays the customer's name."
            CustomerName.IsValueType = True
            CustomerName.AccessModifier = Enumerations.AccessModifiers.Public
            CustomerName.TypeRef = "varchar"
            Schema.Add(CustomerName)

            ' <property datatype="Int32" name="AdvContractID" column="ADV_CONTRACT_ID" type="long" dbtype="NUMERIC_ID" iskey="false" generateProperty="true" autoIncrement="false" displayname="Contract ID" required="false" description="This value property displays the advertising contract ID." localizable="false" maxlength="0" scale="0" minvalue="0" maxvalue="999999999999" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim AdvContractID As New CALNENIX.API.Core.LongValuePropertyInfo()
            AdvContractID.Name = "AdvContractID"
            AdvContractID.ColumnName = "ADV_CONTRACT_ID"
            AdvContractID.Type = GetType(Long)
            AdvContractID.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            AdvContractID.Caption = "Contract ID"
            AdvContractID.Description = "This value property displays the advertising contract ID."
            AdvContractID.IsValueType = True
            AdvContractID.MinValue = 0
            AdvContractID.MaxValue = 999999999999
            AdvContractID.AccessModifier = Enumerations.AccessModifiers.Public
            AdvContractID.TypeRef = "NUMERIC_ID"
            Schema.Add(AdvContractID)

            ' <property datatype="String" name="BillLabelName" column="BILL_LABEL_NAME" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Bill Label Name" required="false" description="This value property displays the bill-to customer's label name." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim BillLabelName As New CALNENIX.API.Core.StringValuePropertyInfo()
            BillLabelName.Name = "BillLabelName"
            BillLabelName.ColumnName = "BILL_LABEL_NAME"
            BillLabelName.Type = GetType(String)
            BillLabelName.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            BillLabelName.Caption = "Bill Label Name"
            BillLabelName.Description = "This value property displays the bill-to customer's label name."
            BillLabelName.IsValueType = True
            BillLabelName.AccessModifier = Enumerations.AccessModifiers.Public
            BillLabelName.TypeRef = "varchar"
            Schema.Add(BillLabelName)

            ' <property datatype="String" name="RateStructure" column="RATE_STRUCTURE" type="string" dbtype="CODE_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="Rate Structure" required="true" description="This value property displays the rate structure." localizable="false" maxlength="24" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim RateStructure As New CALNENIX.API.Core.StringValuePropertyInfo()
            RateStructure.Name = "RateStructure"
            RateStructure.ColumnName = "RATE_STRUCTURE"
            RateStructure.Type = GetType(String)
            RateStructure.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            RateStructure.Caption = "Rate Structure"
            RateStructure.Description = "This value property displays the rate structure."
            RateStructure.IsValueType = True
            RateStructure.IsRequired = True
            RateStructure.MaxLength = 24
            RateStructure.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            RateStructure.AccessModifier = Enumerations.AccessModifiers.Public
            RateStructure.TypeRef = "CODE_CODE"
            Schema.Add(RateStructure)

            ' <property datatype="String" name="RateCode" column="RATE_CODE" type="string" dbtype="CODE_CODE" iskey="false" generateProperty="true" autoIncrement="false" displayname="RateCode" required="true" description="This value property displays the rate code." localizable="false" maxlength="24" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim RateCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            RateCode.Name = "RateCode"
            RateCode.ColumnName = "RATE_CODE"
            RateCode.Type = GetType(String)
            RateCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            RateCode.Caption = "RateCode"
            RateCode.Description = "This value property displays the rate code."
            RateCode.IsValueType = True
            RateCode.IsRequired = True
            RateCode.MaxLength = 24
            RateCode.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            RateCode.AccessModifier = Enumerations.AccessModifiers.Public
            RateCode.TypeRef = "CODE_CODE"
            Schema.Add(RateCode)

            ' <property datatype="Boolean" name="IsDonationFlag" column="DONATION_FLAG" type="string" dbtype="YES_NO" iskey="false" generateProperty="true" autoIncrement="false" displayname="Is a Donation" required="false" description="This value property displays if the order was a donation or not." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" defaultvalue="true" overrides="" />
            Dim IsDonationFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo()
            IsDonationFlag.Name = "IsDonationFlag"
            IsDonationFlag.ColumnName = "DONATION_FLAG"
            IsDonationFlag.Type = GetType(Boolean)
            IsDonationFlag.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            IsDonationFlag.Caption = "Is a Donation"
            IsDonationFlag.Description = "This value property displays if the order was a donation or not."
            IsDonationFlag.IsValueType = True
            ' A Boolean mapped to a YES_NO column, with a default of True. IssuesArchivedFlag
            ' below defaults to False.
            IsDonationFlag.DefaultValue = True
            IsDonationFlag.AccessModifier = Enumerations.AccessModifiers.Public
            IsDonationFlag.TypeRef = "YES_NO"
            Schema.Add(IsDonationFlag)

            ' <property datatype="Boolean" name="IssuesArchivedFlag" column="ISSUES_ARCHIVED_FLAG" type="string" dbtype="YES_NO" iskey="false" generateProperty="true" autoIncrement="false" displayname="Issues Archived" required="false" description="This value property displays if the subscriptions have been purged or not.." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" defaultvalue="false" overrides="" />
            Dim IssuesArchivedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo()
            IssuesArchivedFlag.Name = "IssuesArchivedFlag"
            IssuesArchivedFlag.ColumnName = "ISSUES_ARCHIVED_FLAG"
            IssuesArchivedFlag.Type = GetType(Boolean)
            IssuesArchivedFlag.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            IssuesArchivedFlag.Caption = "Issues Archived"
            IssuesArchivedFlag.Description = "This value property displays if the subscriptions have been purged or not.."
            IssuesArchivedFlag.IsValueType = True
            IssuesArchivedFlag.DefaultValue = False
            IssuesArchivedFlag.AccessModifier = Enumerations.AccessModifiers.Public
            IssuesArchivedFlag.TypeRef = "YES_NO"
            Schema.Add(IssuesArchivedFlag)

            ' <property datatype="String" name="ProductTypeCode" column="PRODUCT_TYPE_CODE" type="string" dbtype="CODE_CODE" iskey="False" generateProperty="true" autoIncrement="false" displayname="Product Type" required="false" description="This value property displays the product type." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim ProductTypeCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            ProductTypeCode.Name = "ProductTypeCode"
            ProductTypeCode.ColumnName = "PRODUCT_TYPE_CODE"
            ProductTypeCode.Type = GetType(String)
            ProductTypeCode.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ProductTypeCode.Caption = "Product Type"
            ProductTypeCode.Description = "This value property displays the product type."
            ProductTypeCode.IsValueType = True
            ProductTypeCode.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ProductTypeCode.AccessModifier = Enumerations.AccessModifiers.Public
            ProductTypeCode.TypeRef = "CODE_CODE"
            Schema.Add(ProductTypeCode)

            ' <property datatype="String" name="ProductTypeDescription" column="PRODUCT_TYPE_DESC" type="string" dbtype="varchar" iskey="False" generateProperty="true" autoIncrement="false" displayname="ProductType" required="false" description="This value property displays the product type description." localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="" />
            Dim ProductTypeDescription As New CALNENIX.API.Core.StringValuePropertyInfo()
            ProductTypeDescription.Name = "ProductTypeDescription"
            ProductTypeDescription.ColumnName = "PRODUCT_TYPE_DESC"
            ProductTypeDescription.Type = GetType(String)
            ProductTypeDescription.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ProductTypeDescription.Caption = "ProductType"
            ProductTypeDescription.Description = "This value property displays the product type description."
            ProductTypeDescription.IsValueType = True
            ProductTypeDescription.AccessModifier = Enumerations.AccessModifiers.Public
            ProductTypeDescription.TypeRef = "varchar"
            Schema.Add(ProductTypeDescription)

            ' <property datatype="String" name="RecordType" column="RECORD_TYPE" type="string" dbtype="char" iskey="True" generateProperty="true" autoIncrement="false" displayname="Record Type" required="true" description="This value property displays the record type." localizable="false" maxlength="1" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" IsAvailableforAdvancedSearch="true" keyposition="1" />
            Dim RecordType As New CALNENIX.API.Core.StringValuePropertyInfo()
            RecordType.Name = "RecordType"
            RecordType.ColumnName = "RECORD_TYPE"
            RecordType.Type = GetType(String)
            RecordType.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            RecordType.Caption = "Record Type"
            RecordType.Description = "This value property displays the record type."
            RecordType.IsValueType = True
            RecordType.IsRequired = True
            RecordType.KeyPosition = 1
            ' RecordType is a single character, is required and declares KeyPosition 1. It is the
            ' only property marked available for advanced search.
            RecordType.MaxLength = 1
            RecordType.AccessModifier = Enumerations.AccessModifiers.Public
            RecordType.TypeRef = "char"
            RecordType.IsAvailableforAdvancedSearch = True
            Schema.Add(RecordType)

            ' <property datatype="String" name="EmployerName" column="EMPLOYER_NAME" type="string" dbtype="varchar" iskey="false" generateProperty="true" autoIncrement="false" displayname="Employer Name" required="false" description="This value property displays the name of the employer." localizable="false" maxlength="50" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim EmployerName As New CALNENIX.API.Core.StringValuePropertyInfo()
            EmployerName.Name = "EmployerName"
            EmployerName.ColumnName = "EMPLOYER_NAME"
            EmployerName.Type = GetType(String)
            EmployerName.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            EmployerName.Caption = "Employer Name"
            EmployerName.Description = "This value property displays the name of the employer."
            EmployerName.IsValueType = True
            EmployerName.MaxLength = 50
            EmployerName.AccessModifier = Enumerations.AccessModifiers.Public
            EmployerName.TypeRef = "varchar"
            Schema.Add(EmployerName)

            ' <property datatype="Int32" name="OrderQuantity" column="order_qty" type="long" dbtype="QUANTITY" iskey="false" generateProperty="true" autoIncrement="false" displayname="Order Quantity" required="true" description="This value property displays the order quanitity." localizable="false" maxlength="0" scale="0" minvalue="-9999999999" maxvalue="9999999999" default="0" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim OrderQuantity As New CALNENIX.API.Core.LongValuePropertyInfo()
            OrderQuantity.Name = "OrderQuantity"
            ' The column name is lowercase order_qty, unlike the others, and is used exactly as
            ' given.
            OrderQuantity.ColumnName = "order_qty"
            OrderQuantity.Type = GetType(Long)
            OrderQuantity.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            OrderQuantity.Caption = "Order Quantity"
            OrderQuantity.Description = "This value property displays the order quanitity."
            OrderQuantity.IsValueType = True
            ' Required, with a default of 0 and a range of -9,999,999,999 to 9,999,999,999. Those
            ' 10 digits exceed Int32's 2,147,483,647, so the property is Long.
            OrderQuantity.IsRequired = True
            OrderQuantity.DefaultValue = 0
            OrderQuantity.MinValue = -9999999999
            OrderQuantity.MaxValue = 9999999999
            OrderQuantity.AccessModifier = Enumerations.AccessModifiers.Public
            OrderQuantity.TypeRef = "QUANTITY"
            Schema.Add(OrderQuantity)

            ' <property datatype="Date" name="InvoiceDate" column="INVOICE_DATE" type="date" dbtype="date" iskey="false" generateProperty="true" autoIncrement="false" displayname="Invoice Date" required="false" description="The date the order line was Invoiced" localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="" />
            Dim InvoiceDate As New CALNENIX.API.Core.DateValuePropertyInfo()
            InvoiceDate.Name = "InvoiceDate"
            InvoiceDate.ColumnName = "INVOICE_DATE"
            InvoiceDate.Type = GetType(Date)
            InvoiceDate.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            InvoiceDate.Caption = "Invoice Date"
            InvoiceDate.Description = "The date the order line was Invoiced"
            InvoiceDate.IsValueType = True
            InvoiceDate.AccessModifier = Enumerations.AccessModifiers.Public
            ' TypeRef is date rather than datetime, unlike OrderDate and CycleBeginDate.
            InvoiceDate.TypeRef = "date"
            Schema.Add(InvoiceDate)

            ' <property datatype="String" name="EmployerMasterCustomerId" column="EMPLOYER_MASTER_CUSTOMER_ID" type="string" dbtype="CUSTOMER_ID" iskey="False" generateProperty="true" autoIncrement="false" displayname="Employe rMaster Customer Id" required="false" description="EmployerMasterCustomerId of the employerer" localizable="false" maxlength="8" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false"  overrides="false" />
            Dim EmployerMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo()
            EmployerMasterCustomerId.Name = "EmployerMasterCustomerId"
            EmployerMasterCustomerId.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
            EmployerMasterCustomerId.Type = GetType(String)
            EmployerMasterCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            EmployerMasterCustomerId.Caption = "Employe rMaster Customer Id"
            EmployerMasterCustomerId.Description = "EmployerMasterCustomerId of the employerer"
            EmployerMasterCustomerId.IsValueType = True
            ' Optional, unlike the bill-to and ship-to customer IDs, so rows without an employer
            ' can carry no value here.
            EmployerMasterCustomerId.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            EmployerMasterCustomerId.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            EmployerMasterCustomerId.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            EmployerMasterCustomerId.PaddingCharacter = "0"
            EmployerMasterCustomerId.PaddingPrefix = ""
            EmployerMasterCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            EmployerMasterCustomerId.TypeRef = "CUSTOMER_ID"
            Schema.Add(EmployerMasterCustomerId)

            ' <property datatype="Int32" name="EmployerSubCustomerId" column="EMPLOYER_SUB_CUSTOMER_ID" type="int" dbtype="SUB_SEQUENCE" iskey="False" generateProperty="true" autoIncrement="false" displayname="Employer Sub Customer Id" required="false" description="EmployerSubCustomerId of the employer" localizable="false" maxlength="0" scale="0" minvalue="" maxvalue="" validationexpression="" readonlyproperty="false" readonlyUpdate="false" visible="true" hidden="false" overrides="false" />
            Dim EmployerSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo()
            EmployerSubCustomerId.Name = "EmployerSubCustomerId"
            EmployerSubCustomerId.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
            EmployerSubCustomerId.Type = GetType(Integer)
            EmployerSubCustomerId.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            EmployerSubCustomerId.Caption = "Employer Sub Customer Id"
            EmployerSubCustomerId.Description = "EmployerSubCustomerId of the employer"
            EmployerSubCustomerId.IsValueType = True
            ' No MinValue or MaxValue is set here, unlike BillSubCustomerId and ShipSubCustomerId,
            ' which allow -999 to 999. It is also optional.
            EmployerSubCustomerId.AccessModifier = Enumerations.AccessModifiers.Public
            EmployerSubCustomerId.TypeRef = "SUB_SEQUENCE"
            Schema.Add(EmployerSubCustomerId)

            ' Registers the finished schema once all properties have been added.
            Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared, so binding code can get item descriptors without a list instance. It resolves
        ''' the concrete item type through App's mapping and prefers that type's public static
        ''' PropertyDescriptors method.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim StaticMethod As Reflection.MethodInfo
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView))

            ' FlattenHierarchy lets a static method declared on a base class of the item type
            ' count. If more than one public static overload named PropertyDescriptors is found,
            ' GetMethod raises AmbiguousMatchException.
            StaticMethod = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If (StaticMethod Is Nothing) Then

                ' With no such method, plain TypeDescriptor reflection over the item type supplies
                ' the descriptors.
                Return ComponentModel.TypeDescriptor.GetProperties(ItemType)

            Else

                ' Invoked with Nothing as the target because the method is static, and with no
                ' arguments. The method must therefore take no parameters, or Invoke raises
                ' TargetParameterCountException. The Object result is converted implicitly to
                ' PropertyDescriptorCollection.
                Return StaticMethod.Invoke(Nothing, Nothing)

            End If

        End Function

    End Class
End Namespace
