' Gives typed list access to order household history view records on top of
' BusinessObjectCollection, and describes the columns of the database view those records are read
' from. InitializeClass resolves the concrete list and item types from their interfaces through
' App. InitializeSchema then builds one schema whose name comes from _ListInterface, so it depends
' on InitializeClass having run first. The typed Item, Add, AddNew, CreateNew and Remove members
' forward to the base collection and cast results to IOrderHouseholdHistoryView. The shared
' PropertyDescriptors function lets binding code get item properties without an instance: it uses
' the item type's own static method if it has one, otherwise reflection.
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports System.Reflection

Namespace OrderInfo

    ''' <summary>
    ''' A collection of Order Household History View objects
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Order Household History View objects")>
    <System.ComponentModel.ListBindable(True)>
    Public Class OrderHouseholdHistoryViewList
        Inherits BusinessObjectCollection
        Implements IOrderHouseholdHistoryViewList


        ''' <summary>
        ''' Parameterless constructor that only forwards to the base, so any setup comes from the
        ''' base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Forwards the organization and organization unit identifiers to the base constructor
        ''' unchanged. The class does not validate or store them itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Forwards a collection name and owning business object to the base. InitializeClass
        ''' replaces the name only when it is empty, so a name set here can survive.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Has the deserialization constructor signature (SerializationInfo, StreamingContext) used
        ''' with the Serializable attribute on the class. All restoring of state is left to the
        ''' base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Sets the collection's identity and its type pairs. _ListInterface must be assigned here,
        ''' because InitializeSchema reads its FullName for the schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name gets the default, so a name supplied earlier is kept rather than
            ' overwritten.
            If Me.Name.Length = 0 Then Me.Name = "OrderHouseholdHistoryViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo

            ' Set class types.
            _ListInterface = GetType(IOrderHouseholdHistoryViewList)
            ' Maps the list interface to its concrete API type through App instead of naming a
            ' class. The concrete implementation is therefore chosen wherever App's
            ' interface-to-type mapping is defined.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderHouseholdHistoryView)
            ' The item interface is resolved the same way. The typed members below cast base
            ' results to IOrderHouseholdHistoryView, so objects of this resolved type must
            ' implement that interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Default indexer: list(i) returns the item at zero-based index i already cast to the item
        ''' interface.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IOrderHouseholdHistoryView Implements IOrderHouseholdHistoryViewList.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes
                ' 0 to 2 return items, while 3 or -1 return Nothing. Both comparisons are
                ' evaluated because And does not short-circuit. Neither has side effects, so the
                ' result is the same.
                If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), IOrderHouseholdHistoryView)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Adds an item and returns its index, worked out after the base Add as Count - 1. With 4
        ''' items before the call it returns 4, which matches the new item's position when the base
        ''' appends at the end.
        ''' </summary>
        Public Overloads Function Add(Item As IOrderHouseholdHistoryView) As Integer Implements IOrderHouseholdHistoryViewList.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Lets the base build and add a new element, then casts it to the item interface.
        ''' DirectCast throws InvalidCastException if the object does not implement
        ''' IOrderHouseholdHistoryView.
        ''' </summary>
        Public Overloads Function AddNew() As IOrderHouseholdHistoryView Implements IOrderHouseholdHistoryViewList.AddNew
            Return DirectCast(MyBase.AddNew, IOrderHouseholdHistoryView)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew, not through AddNew. This method's own code does
        ''' not add the item to the list.
        ''' </summary>
        Public Function CreateNew() As IOrderHouseholdHistoryView Implements IOrderHouseholdHistoryViewList.CreateNew
            Dim Item As IBusinessObject = MyBase.BaseCreateNew
            ' Marks the object as new through IsNewObjectFlag before handing it out, so other code
            ' can tell it apart from loaded records.
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, IOrderHouseholdHistoryView)
        End Function

        ''' <summary>
        ''' Typed overload of Remove; the base collection does the removal and decides what happens
        ''' when the item is not present.
        ''' </summary>
        Public Overloads Sub Remove(Item As IOrderHouseholdHistoryView) Implements IOrderHouseholdHistoryViewList.Remove
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Specify all the properties of this class.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Builds one schema describing every column of the view, in the order it is added to
            ' the schema. Each property descriptor carries its CLR type, column name, caption,
            ' whether it is required, and its length or range limits.
            Dim sch As ISchema
            sch = New Schema()
            ' The schema is keyed by the list interface's full name, which is why InitializeClass
            ' must set _ListInterface first.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Order Household History View"
            ' The source is a database view, and DatabaseObjectType is set to View so it is not
            ' described as a table.
            sch.TableName = "ORD_HOUSEHOLD_HISTORY_VW"
            ' CBool("False") evaluates to False, so the primary search group is switched off for
            ' this schema.
            sch.UsePrimarySearchGroup = CBool("False")
            sch.DatabaseObjectType = DatabaseObjectTypeEnum.View
            ' Four holder variables are reused across the blocks. Each block assigns a new
            ' instance before setting it up, so reusing a variable never changes a descriptor
            ' already added to the schema.
            Dim prop As StringValuePropertyInfo
            Dim valProp As DateValuePropertyInfo
            Dim decProp As DecimalValuePropertyInfo
            Dim codeProp As CodePropertyInfo

            ' Date properties use DateValuePropertyInfo with Type DateTime. OrderDate is the only
            ' one marked required; CycleBeginDate and InvoiceDate are optional.
            valProp = New DateValuePropertyInfo()
            With valProp
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(valProp)
            valProp = Nothing

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' ProductId is stored as a String of at most 9 characters even though its TypeRef
                ' is NUMERIC_ID. AdvertisingContractId uses the same String-with-numeric-TypeRef
                ' setup.
                .MaxLength = 9
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .IsRequired = True
                ' ParentProduct and ProductCode share the PRODUCT_CODE TypeRef and the
                ' 24-character limit. Keep them in step if either column's width changes.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product"
                .Description = "Product"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                ' Subsystem values have the Uppercase capitalization rule and a 4-character limit.
                ' The same rule is set on customer ids and organization ids.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ShortName"
                .ColumnName = "SHORT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Short Name"
                .Description = "Short Name"
                .IsValueType = True
                ' Free-text columns typed varchar get MaxLength 8000: ShortName,
                ' LineStatusDescription, FulfillStatusDescription, BillLabelName and
                ' ProductTypeDescription.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 10
                ' OrderNumber pads on the left with "0" up to 10 characters. It is the only
                ' property in this schema with a non-empty PaddingPrefix ("1"). Customer ids and
                ' InvoiceNumber set an empty prefix.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            sch.Add(prop)

            ' Decimal properties use DecimalValuePropertyInfo. Of the four, only OrderLineNumber
            ' is required.
            decProp = New DecimalValuePropertyInfo()
            With decProp
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                ' OrderLineNumber is the only decimal given bounds, -999 to 999 inclusive. The
                ' three AMOUNT properties after it set no MinValue or MaxValue.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            sch.Add(decProp)

            decProp = New DecimalValuePropertyInfo()
            With decProp
                ' ActualTotalAmount, OpenBalance and BalLessDefinitionReceipt all share the AMOUNT
                ' TypeRef and are optional.
                .Name = "ActualTotalAmount"
                .ColumnName = "ACTUAL_TOTAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Actual Total Amount"
                .Description = "Actual Total Amount"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            sch.Add(decProp)

            decProp = New DecimalValuePropertyInfo()
            With decProp
                .Name = "OpenBalance"
                .ColumnName = "OPEN_BALANCE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Open Balance"
                .Description = "Open Balance"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            sch.Add(decProp)

            decProp = New DecimalValuePropertyInfo()
            With decProp
                .Name = "BalLessDefinitionReceipt"
                .ColumnName = "BAL_LESS_DEF_RCPT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Bal Less Definition Receipt"
                .Description = "Bal Less Definition Receipt"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            sch.Add(decProp)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Bill Master Customer Id"
                .Description = "Bill Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length of customer ids is read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, so
                ' it follows runtime configuration rather than a fixed number.
                ' BillMasterCustomerId, ShipMasterCustomerId and CustomerHouseHoldId all use this
                ' value.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                ' Customer ids pad on the left with "0" and use an empty prefix. Together with the
                ' uppercase rule, this describes the same normalized form for bill, ship and
                ' household ids.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Bill Sub Customer Id"
                .Description = "Bill Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Sub customer ids are required, limited to 5 characters, and have no padding or
                ' capitalization rules, unlike the master ids they go with.
                .MaxLength = 5
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                ' The ship-to customer pair repeats the bill-to pair's settings exactly. A change
                ' to one pair's rules usually needs the same change on the other.
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Ship Master Customer Id"
                .Description = "Ship Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 5
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "LineStatusDescription"
                .ColumnName = "LINE_STATUS_DESC"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Line Status Description"
                .Description = "Line Status Description"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "FulfillStatusDescription"
                .ColumnName = "FULFILL_STATUS_DESC"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fulfill Status Description"
                .Description = "Fulfill Status Description"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "InvoiceNumber"
                .ColumnName = "INVOICE_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Invoice Number"
                .Description = "Invoice Number"
                .IsValueType = True
                ' InvoiceNumber uses the same 10-character left zero padding as OrderNumber but
                ' with an empty prefix, and it is optional.
                .MaxLength = 10
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "INVOICE_NO"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and unit ids are required, uppercase, limited to 8 characters and
                ' share the ORG TypeRef.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            sch.Add(prop)

            valProp = New DateValuePropertyInfo()
            With valProp
                .Name = "CycleBeginDate"
                .ColumnName = "CYCLE_BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Cycle Begin Date"
                .Description = "Cycle Begin Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(valProp)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "LabelName"
                ' Here the property name differs from the column: LabelName reads LAST_FIRST_NAME.
                ' It is required and limited to 80 characters.
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Label Name"
                .Description = "Label Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "AdvertisingContractId"
                .ColumnName = "ADV_CONTRACT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Advertising Contract Id"
                .Description = "Advertising Contract Id"
                .IsValueType = True
                .MaxLength = 9
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "BillLabelName"
                .ColumnName = "BILL_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Bill Label Name"
                .Description = "Bill Label Name"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "DonationFlag"
                .ColumnName = "DONATION_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Donation"
                .Description = "Donation"
                .IsValueType = True
                .IsRequired = True
                ' DonationFlag is a one-character YES_NO value that is required and defaults to
                ' "N". IssuesArchivedFlag follows the same pattern.
                .DefaultValue = "N"
                .MaxLength = 1
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "IssuesArchivedFlag"
                .ColumnName = "ISSUES_ARCHIVED_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Issues Archived"
                .Description = "Issues Archived"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = "N"
                .MaxLength = 1
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "ProductTypeDescription"
                .ColumnName = "PRODUCT_TYPE_DESC"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product Type Description"
                .Description = "Product Type Description"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            sch.Add(prop)

            prop = New StringValuePropertyInfo()
            With prop
                ' OrderQuantity is declared as a String of up to 9 characters with default "0",
                ' even though its TypeRef is QUANTITY. Callers receive text rather than a number.
                .Name = "OrderQuantity"
                .ColumnName = "ORDER_QTY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Order Quantity"
                .Description = "Order Quantity"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = "0"
                .MaxLength = 9
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            sch.Add(prop)

            valProp = New DateValuePropertyInfo()
            With valProp
                .Name = "InvoiceDate"
                .ColumnName = "INVOICE_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Invoice Date"
                .Description = "Invoice Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            sch.Add(valProp)

            prop = New StringValuePropertyInfo()
            With prop
                .Name = "CustomerHouseHoldId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer House Hold Id"
                ' CustomerHouseHoldId is the only property here with an empty Description. It is
                ' optional, while its caption still reads "Customer House Hold Id".
                .Description = ""
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            sch.Add(prop)

            ' Code properties use CodePropertyInfo with Type AppCode and PropertyType AppCode
            ' instead of DataValue. Each one adds a "Type" CodeParameter naming the code type its
            ' values belong to, and sets no MaxLength.
            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "OrderStatusCode"
                .ColumnName = "ORDER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Order Status"
                .Description = "Order Status"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The "Type" parameter value (ORDER_STATUS here) names the code type for this
                ' column; each code property below passes its own.
                .Parameters.Add(New CodeParameter("Type", "ORDER_STATUS", False))
            End With
            sch.Add(codeProp)

            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Line Status"
                .Description = "Line Status"
                ' Line, order, fulfill and product type status codes are required. RateStructure
                ' and RateCode below leave IsRequired unset.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
            End With
            sch.Add(codeProp)

            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "FulfillStatusCode"
                .ColumnName = "FULFILL_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Fulfill Status"
                .Description = "Fulfill Status"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
            End With
            sch.Add(codeProp)

            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Rate Structure"
                .Description = "Rate Structure"
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' RateStructure and RateCode use separate code types, RATE_STRUCTURE and RATE, and
                ' are both optional.
                .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
            End With
            sch.Add(codeProp)

            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Rate"
                .Description = "Rate"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "RATE", False))
            End With
            sch.Add(codeProp)

            codeProp = New CodePropertyInfo()
            With codeProp
                .Name = "ProductTypeCode"
                .ColumnName = "PRODUCT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.AppCode
                .Type = GetType(AppCode)
                .Caption = "Product Type"
                .Description = "Product Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
            End With
            sch.Add(codeProp)

            ' The schema is registered only after all properties are added, so it is never found
            ' in Schemas half built.
            Schemas.Add(sch)
        End Sub


        ''' <summary>
        ''' Get the property descriptors for this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Shared so binding code can get the item properties without a list instance. It works
            ' out the item type again rather than using _ItemType, which only exists on an
            ' instance.
            Dim oType As System.Type
            Dim method As MethodInfo

            ' Resolves the item's concrete type the same way InitializeClass does.
            oType = App.GetAPITypeForInterface(GetType(IOrderHouseholdHistoryView))

            ' FlattenHierarchy together with Static finds a public shared PropertyDescriptors
            ' declared on a base class of the item type, not only on the type itself.
            method = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

            ' If the item type has no such method, the fallback is the standard TypeDescriptor
            ' view of the type's properties.
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The method is called with no target object because it is shared, and with no
                ' arguments, so the found method must take none. Its result must be a
                ' PropertyDescriptorCollection, or DirectCast throws.
                Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
