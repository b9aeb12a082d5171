' Defines a bindable, serializable collection of order detail commission rows and the schema that
' maps each row's properties to columns of the ORDER_DETAIL_COMMISSION table and to related
' customer, order and sales rep objects. InitializeClass names the collection and resolves the
' list and item interfaces to concrete API types through App.GetAPITypeForInterface.
' InitializeSchema then reads the list interface's full name, so it relies on InitializeClass
' having set that field first. Rows are loaded by id through the Fill overload, which sets one
' filter criterion and calls the parameterless Fill, and are created through Add, AddNew or
' CreateNew. The shared PropertyDescriptors function hands data binding the item type's
' descriptors rather than the collection's.
Imports System.Reflection
Imports CALNENIX.API.Core

Namespace OrderInfo
      ''' <summary>
      ''' The ListBindable and Bindable attributes let designers and binding sources treat the
      ''' collection as a bindable list. Serializable is paired with the constructor that takes
      ''' SerializationInfo and StreamingContext, which the runtime calls when deserializing.
      ''' </summary>
      <Serializable> _
      <System.ComponentModel.ListBindable(True)> _
      <System.ComponentModel.Bindable(True)> _
      <System.ComponentModel.Description("A collection of Order Detail Commission objects")> _
      Public Class OrderDetailCommissions
         Inherits Core.BusinessObjectCollection
         Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions
      
         ''' <summary>
         ''' Builds the collection with the base class defaults; no schema or filter values are
         ''' supplied here.
         ''' </summary>
         Public Sub New()
            MyBase.New()
         End Sub
      
         ''' <summary>
         ''' Passes the organization and organization unit ids to the base constructor, which scopes
         ''' the collection to that pair; the schema marks the matching OrganizationId and
         ''' OrganizationUnitId properties as required with a maximum length of 8 each.
         ''' </summary>
         Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
         End Sub
      
         ''' <summary>
         ''' Used when the collection hangs off a parent business object. The name passed here is
         ''' kept, because InitializeClass assigns the default name only when Name is empty.
         ''' </summary>
         Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
         End Sub
      
         ''' <summary>
         ''' Deserialization constructor, required for the Serializable attribute to round-trip; all
         ''' state is restored by the base class from the info and context.
         ''' </summary>
         Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
         End Sub
      
         ''' <summary>
         ''' Sets the identity data that the rest of the class reads: the collection name, the
         ''' namespace, and the list and item interfaces together with the concrete types that
         ''' implement them.
         ''' </summary>
         Protected Overrides Sub InitializeClass()
            ' Only a zero-length name is replaced, so a name given through the (Name,
            ' ParentObject) constructor survives; Name must not be Nothing here, or reading Length
            ' throws.
            If Me.Name.Length = 0 Then Me.Name = "OrderDetailCommissions"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
         
            ' _ListInterface must be set before InitializeSchema runs, because the schema is named
            ' from its FullName; if it were still Nothing there, that read would throw.
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissions)
            ' The concrete types come from App.GetAPITypeForInterface rather than being
            ' hard-coded, so this class keeps working with whatever implementation the application
            ' maps to each interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
         
            ' The item interface is also what PropertyDescriptors resolves, so both must point at
            ' the same commission row type.
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommission)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
         
         End Sub
      
         ''' <summary>
         ''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0, 1
         ''' and 2 return rows, while -1 and 3 return Nothing, so callers must test the result
         ''' before using it.
         ''' </summary>
         Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCommission Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.Item
            Get
               ' The plain And evaluates both comparisons, which is harmless because neither has
               ' side effects; the check uses Items.Count while the fetch goes through
               ' MyBase.Item.
               If nIndex >= 0 And nIndex < Me.Items.Count Then
                  Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderDetailCommission)
               Else
                  Return Nothing
               End If
            End Get
         End Property
      
         ''' <summary>
         ''' Loads the collection by the key column. The id is converted to a string with CStr, so
         ''' 42 becomes the criterion value "42" for OrderDetailCommissionId.
         ''' </summary>
         Public Overridable Overloads Sub Fill(ByVal OrderDetailCommissionId As Long) Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.Fill
            ' Reset is called first so that any criteria left from an earlier Fill are not
            ' combined with the id added on the next line.
            Me.Filter.Reset()
            Me.Filter.Add("OrderDetailCommissionId", CStr(OrderDetailCommissionId))
            ' The parameterless Fill is the inherited loader; it runs against the filter as it
            ' stands after the two lines above.
            Fill()
         End Sub
      
         ''' <summary>
         ''' The returned index is Count - 1 read after the base add, which is the position of the
         ''' new row when it is appended at the end. Adding to a collection of 2 rows gives Count 3
         ''' and returns 2.
         ''' </summary>
         Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommission) As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.Add
            MyBase.Add(Item)
            Return Count - 1
         End Function
      
         ''' <summary>
         ''' Returns the object produced by MyBase.AddNew; unlike CreateNew, no new-object flag is
         ''' set here.
         ''' </summary>
         Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCommission Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.AddNew
            Return MyBase.AddNew()
         End Function
      
         ''' <summary>
         ''' Gets a fresh business object from BaseCreateNew and marks it as new before handing it
         ''' back, so it is flagged as a row that has not yet been stored.
         ''' </summary>
         Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCommission Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.CreateNew
            Dim m_Item As Core.IBusinessObject = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set on the IBusinessObject reference before the implicit
            ' conversion to IOrderDetailCommission on return.
            m_Item.IsNewObjectFlag = True
            Return m_Item
         End Function
      
         ''' <summary>
         ''' Removal is left entirely to the base collection; the item is passed through unchanged.
         ''' </summary>
         Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommission) Implements CALNENIX.API.OrderInfo.IOrderDetailCommissions.Remove
            MyBase.Remove(Item)
         End Sub
      
         ''' <summary>
         ''' Builds one schema describing every property of a commission row and registers it only
         ''' at the end, after all value, code and list properties have been added. Each property
         ''' records its column name, type, caption, required and read-only-on-update rules, length
         ''' or numeric range, and a TypeRef naming its domain type.
         ''' </summary>
         Protected Overrides Sub InitializeSchema()
            Dim m_Schema As Core.ISchema = New Core.Schema()
            Dim m_ValueProperty As Core.ValuePropertyInfo
            Dim m_ListProperty As Core.ListPropertyInfo
            Dim m_CodeProperty As Core.CodePropertyInfo
            ' The schema is keyed by the list interface's full name, which is why InitializeClass
            ' must have set _ListInterface before this method runs.
            m_Schema.Name = Me._ListInterface.FullName
            m_Schema.ItemCaption = "Order Detail Commission"
            m_Schema.TableName = "ORDER_DETAIL_COMMISSION"
            ' The schema is backed by a table, the ORDER_DETAIL_COMMISSION table named just above.
            m_Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
         
				' Primary key: KeyPosition 1, auto-numbered, required and read-only on update,
				' with a range of 0 to 999999999999 (twelve nines).
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					.Name = "OrderDetailCommissionId"
					.ColumnName = "ORDER_DETAIL_COMMISSION_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Order Detail Commission Id"
					.Description = "This value property displays the Order Detail Commission ID."
					.IsValueType = True
					.IsAutoNumbered = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 1
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "NUMERIC_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' OrganizationId and the OrganizationUnitId that follows are both required, fixed
				' once stored, capped at 8 characters and capitalized to upper case; they are two
				' of the four keys joining a commission to its order line below.
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "OrganizationId"
					.ColumnName = "ORG_ID"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Organization Id"
					.Description = "This value property displays the Organization ID."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.MaxLength = 8
					.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "ORG"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "OrganizationUnitId"
					.ColumnName = "ORG_UNIT_ID"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Organization Unit Id"
					.Description = "This value property displays the Organization Unit ID."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.MaxLength = 8
					.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "ORG"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The order number is read-only on update, at most 10 characters, and left-padded
				' with the character 0 under prefix "1".
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "OrderNumber"
					.ColumnName = "ORDER_NO"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Order Number"
					.Description = "This value property displays the order number."
					.IsValueType = True
					.IsReadOnly.OnUpdate = True
					.MaxLength = 10
					.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
					.PaddingCharacter = "0"c
					.PaddingPrefix = "1"
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "ORDER_NO"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The line number is a Decimal restricted to 0 through 999; together with
				' OrderNumber and the two organization ids it forms the join to the order detail
				' and advertising detail records.
				m_ValueProperty = New Core.DecimalValuePropertyInfo
				With CType(m_ValueProperty, Core.DecimalValuePropertyInfo)
					.Name = "OrderLineNumber"
					.ColumnName = "ORDER_LINE_NO"
					.Type = GetType(Decimal)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Order Line Number"
					.Description = "This value property displays the order line number."
					.IsValueType = True
					.IsReadOnly.OnUpdate = True
					.MinValue = 0
					.MaxValue = 999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "numeric"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' ProductContractId is the only id here that is neither required nor read-only on
				' update, and its range includes negatives, from -999999999999 to 999999999999.
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					.Name = "ProductContractId"
					.ColumnName = "PRODUCT_CONTRACT_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Product Contract Id"
					.Description = "This value property displays the Product Contract ID."
					.IsValueType = True
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "NUMERIC_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The sales rep subsystem id and the territory sales rep id that follows share the
				' same rule set: non-negative, up to twelve nines, and fixed once stored.
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					.Name = "SalesForceAutomationSalesRepSubsystemId"
					.ColumnName = "SFA_SALES_REP_SUBSYSTEM_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Sales Force Automation Sales Rep Subsystem Id"
					.Description = "This value property displays the Sales Force Automation Sales Rep Subsystem ID."
					.IsValueType = True
					.IsReadOnly.OnUpdate = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "NUMERIC_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					' This property is joined to the target's SalesTerritorySalesRepId in
					' SalesTerritorySalesRepCustomerInfo, so the two names differ on purpose.
					.Name = "SalesForceAutomationSalesTerritorySalesRepId"
					.ColumnName = "SFA_SALES_TERRITORY_SALES_REP_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Sales Force Automation Sales Territory Sales Rep Id"
					.Description = "This value property displays the Sales Force Automation Sales Territory Sales Rep ID."
					.IsValueType = True
					.IsReadOnly.OnUpdate = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "NUMERIC_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The maximum length is taken from
				' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, so
				' it follows the application's configured customer id length rather than a fixed
				' number. Values are upper-cased and left-padded with 0.
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "CommissionCustomerMasterCustomerId"
					.ColumnName = "COMMISSION_CUSTOMER_MAST_CUST_ID"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Commission Customer Master Customer Id"
					.Description = "This value property displays the Commission Customer Master Customer ID."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
					.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
					.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
					.PaddingCharacter = "0"c
					.PaddingPrefix = ""
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "CUSTOMER_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The sub customer id is required and restricted to 0 through 999; with the master
				' customer id it forms the two-part key into the customer record.
				m_ValueProperty = New Core.IntegerValuePropertyInfo
				With CType(m_ValueProperty, Core.IntegerValuePropertyInfo)
					.Name = "CommissionCustomerSubCustomerId"
					.ColumnName = "COMMISSION_CUSTOMER_SUB_CUST_ID"
					.Type = GetType(Integer)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Commission Customer Sub Customer Id"
					.Description = "This value property displays the Commission Customer Sub Customer ID."
					.IsValueType = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.MinValue = 0
					.MaxValue = 999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "SUB_SEQUENCE"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The sales territory and the sales team that follows are optional, up to 24
				' characters each, and stay editable after insert.
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "SalesRepSalesTerritory"
					.ColumnName = "SALES_REP_SALES_TERRITORY"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Sales Rep Sales Territory"
					.Description = "This value property displays the sales rep's sales territory."
					.IsValueType = True
					.MaxLength = 24
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "PRODUCT_CODE"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "SalesRepSalesTeam"
					.ColumnName = "SALES_REP_SALES_TEAM"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Sales Rep Sales Team"
					.Description = "This value property displays the sales rep's sales team."
					.IsValueType = True
					.MaxLength = 24
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "PRODUCT_CODE"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The three assignment flags that start here are optional booleans, each recording
				' one reason the sales rep was placed on the order line: the ship-to customer, the
				' bill-to customer or the product.
				m_ValueProperty = New Core.BooleanValuePropertyInfo
				With CType(m_ValueProperty, Core.BooleanValuePropertyInfo)
					.Name = "AssignedToShipCustomerFlag"
					.ColumnName = "ASSIGNED_TO_SHIP_CUSTOMER_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Assigned To Ship Customer Flag"
					.Description = "This value property identifies that the sales rep was added to the order line because the sales rep was assigned to the ship-to customer."
					.IsValueType = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "YES_NO"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.BooleanValuePropertyInfo
				With CType(m_ValueProperty, Core.BooleanValuePropertyInfo)
					.Name = "AssignedToBillCustomerFlag"
					.ColumnName = "ASSIGNED_TO_BILL_CUSTOMER_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Assigned To Bill Customer Flag"
					.Description = "This value property identifies that the sales rep was added to the order line because the sales rep was assigned to the bill-to customer."
					.IsValueType = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "YES_NO"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.BooleanValuePropertyInfo
				With CType(m_ValueProperty, Core.BooleanValuePropertyInfo)
					.Name = "AssignedToProductFlag"
					.ColumnName = "ASSIGNED_TO_PRODUCT_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Assigned To Product Flag"
					.Description = "This value property identifies that the sales rep was added to the order line because the sales rep was assigned to the product customer."
					.IsValueType = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "YES_NO"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The split percent is required and accepts 0 through 999.999, so it allows three
				' decimal places and values above 100.
				m_ValueProperty = New Core.DecimalValuePropertyInfo
				With CType(m_ValueProperty, Core.DecimalValuePropertyInfo)
					.Name = "CommissionSplitPercent"
					.ColumnName = "COMMISSION_SPLIT_PCT"
					.Type = GetType(Decimal)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Commission Split Percent"
					.Description = "This value property displays the commission split percent."
					.IsValueType = True
					.IsRequired = True
					.MinValue = 0
					.MaxValue = 999.999D
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "PERCENTAGE"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' Comments are optional and capped at 255 characters.
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "Comments"
					.ColumnName = "COMMENTS"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Comments"
					.Description = "This value property dislays any comments about the commission."
					.IsValueType = True
					.MaxLength = 255
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "COMMENTS_MEDIUM"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' The audit pair AddedBy and AddedOn is required, while ChangedBy and ChangedOn
				' below are optional. Both user id fields are limited to 20 characters and
				' upper-cased.
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Added By"
					.Description = "This value property displays the user ID of the person who created the record."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "USER_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.DateValuePropertyInfo
				With CType(m_ValueProperty, Core.DateValuePropertyInfo)
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(Date)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Added On"
					.Description = "This value property displays the date the record was created."
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "datetime"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.StringValuePropertyInfo
				With CType(m_ValueProperty, Core.StringValuePropertyInfo)
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Changed By"
					.Description = "This value property displays the user ID of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "USER_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				m_ValueProperty = New Core.DateValuePropertyInfo
				With CType(m_ValueProperty, Core.DateValuePropertyInfo)
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(Date)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Changed On"
					.Description = "This value property displays the date the record was last modified."
					.IsValueType = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "datetime"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' ConcurrencyId is required and allows negative values down to -999999999999.
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Concurrency Id"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					.IsRequired = True
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "CONCURRENCY_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' This sales rep id is the single key joined to the sales rep record in
				' SalesRepCustomerInfo.
				m_ValueProperty = New Core.LongValuePropertyInfo
				With CType(m_ValueProperty, Core.LongValuePropertyInfo)
					.Name = "SalesForceAutomationSalesRepId"
					.ColumnName = "SFA_SALES_REP_ID"
					.Type = GetType(Long)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
					.Caption = "Sales Force Automation Sales Rep Id"
					.Description = "This value property displays the Sales Force Automation Sales Rep ID."
					.IsValueType = True
					.IsReadOnly.OnUpdate = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PUBLIC
					.TypeRef = "NUMERIC_ID"
				End With
				m_Schema.Add(m_ValueProperty)
			
				' Code properties are typed as AppCode and carry parameters that select the code
				' list. This one uses Type COMMISSION_TYPE in Subsystem SFA and is read-only on
				' update.
				m_CodeProperty = New Core.CodePropertyInfo()
				With m_CodeProperty
					.Name = "CommissionTypeCode"
					.ColumnName = "COMMISSION_TYPE_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Commission Type Code"
					.Description = "This code property displays the Commission Type code."
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
					.Parameters.Add(New Core.CodeParameter("Type", "COMMISSION_TYPE", False))
					.Parameters.Add(New Core.CodeParameter("Subsystem", "SFA", False))
				End With
				m_Schema.Add(m_CodeProperty)
			
				' Uses Type COMMISSION_SPLIT_CALC in Subsystem SFA; unlike the commission type it
				' stays editable after insert.
				m_CodeProperty = New Core.CodePropertyInfo()
				With m_CodeProperty
					.Name = "CommissionSplitCalcCode"
					.ColumnName = "COMMISSION_SPLIT_CALC_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Commission Split Calc Code"
					.Description = "This code property displays the Commission Split Calc code."
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
					.Parameters.Add(New Core.CodeParameter("Type", "COMMISSION_SPLIT_CALC", False))
					.Parameters.Add(New Core.CodeParameter("Subsystem", "SFA", False))
				End With
				m_Schema.Add(m_CodeProperty)
			
				' Links each commission to at most one customer. Each relationship pair names this
				' schema's property first and the target's property second, here mapping the
				' master and sub customer ids onto MasterCustomerId and SubCustomerId.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "CommissionCustomerInfo"
					.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Commission Customer Information"
					.Description = "This list property displays the information about the commissioned customer."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New Core.RelationshipPair("CommissionCustomerMasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("CommissionCustomerSubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
				' The one child relationship in this schema: commission detail rows share this
				' row's OrderDetailCommissionId. MaxOccurs is 0 here, where every one-to-one link
				' uses 1.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "CommissionDetails"
					.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionDetails)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Order Commission Details"
					.Description = "This list property displays order commission details."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionDetails)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 0
					.Relationship.Add(New Core.RelationshipPair("OrderDetailCommissionId", "OrderDetailCommissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
				' Joins to the order detail on four keys, order number, line number, organization
				' id and organization unit id, all with matching names on the target.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "OrderDetailInfo"
					.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Order Detail Information"
					.Description = "This list property provided order detail information."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
				' Uses the same four-key join as OrderDetailInfo, so a commission row can reach
				' either its order detail or its advertising detail through identical key values.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "OrderAdvertisingDetailInfo"
					.Type = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingDetail)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Order Advertising Detail Information"
					.Description = "This list property displays Order Advertising Detail Information."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingDetails)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
				' One-to-one link on the single sales rep id.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "SalesRepCustomerInfo"
					.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Sales Rep Customer Information"
					.Description = "This list property displays sales rep customer information."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesReps)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New Core.RelationshipPair("SalesForceAutomationSalesRepId", "SalesForceAutomationSalesRepId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
				' One-to-one link whose key is named SalesForceAutomationSalesTerritorySalesRepId
				' here and SalesTerritorySalesRepId on the target.
				m_ListProperty = New Core.ListPropertyInfo()              
				With m_ListProperty
					.Name = "SalesTerritorySalesRepCustomerInfo"
					.Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
					.Caption = "Sales Territory Sales Rep Customer Information"
					.Description = "This list property displays sales territory and sales rep customer information."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New Core.RelationshipPair("SalesForceAutomationSalesTerritorySalesRepId", "SalesTerritorySalesRepId", True, CALNENIX.Enumerations.ValuePropogationFlags.Get))
					.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				m_Schema.Add(m_ListProperty)
			
            ' The schema is added to Schemas only after it is complete, so the collection never
            ' registers a partly built property list.
            Schemas.Add(m_Schema)
         End Sub
      
         ''' <summary>
         ''' Returns descriptors for the item type, not the collection, so that bound grids show the
         ''' commission row's columns.
         ''' </summary>
         Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item type is resolved the same way InitializeClass does it, through
            ' App.GetAPITypeForInterface with the item interface.
            Dim API_Type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailCommission))

            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' of the item type be found as well.
            Dim mInfo As MethodInfo = API_Type.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

            ' If the item type offers no such method, the standard reflection-based descriptors
            ' from TypeDescriptor.GetProperties are returned instead.
            If mInfo Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(API_Type)
            ' The method is static and takes no parameters, so it is invoked with Nothing as the
            ' target and Nothing as the argument list, and its result is cast to
            ' PropertyDescriptorCollection.
            Return DirectCast(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
         End Function
      
      End Class

End Namespace
