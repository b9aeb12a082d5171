' Gives a typed collection of advertising insertion order view items that sits on the shared
' business-object collection and maps its items onto the columns of a database view.
' InitializeClass fixes the collection's name and namespace, then records the list and item
' interfaces and turns each into a concrete type through Global.App.GetAPITypeForInterface. The
' typed Item, Add, AddNew, CreateNew and Remove members convert between
' IAdvertisingInsertionOrdersView and IBusinessObject and hand the work to the base class.
' InitializeSchema builds one Schema whose name comes from the list interface, so it needs
' _ListInterface to be set first, and it describes each mapped column with its type, length,
' range, padding, case and code lookup. The shared PropertyDescriptors function gets its
' descriptors from the concrete item type rather than from this list.
Imports Microsoft.VisualBasic
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization


Namespace AdvertisingInfo

    ''' <summary>
    ''' A collection of Advertising Insertion Orders View objects
    ''' </summary>
    <Serializable> _
    <Bindable(True)> _
    <ListBindable(True)> _
    <Description("A collection of Advertising Insertion Orders View objects")> _
    Public Class AdvertisingInsertionOrdersViewList

        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersViewList

#Region "   Constructors  "

        ''' <summary>
        ''' Parameterless constructor that passes straight to the base; this class adds no setup of
        ''' its own here, and its name, types and schema come from the InitializeClass and
        ''' InitializeSchema overrides below.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers unchanged to the base
        ''' constructor, which scopes the collection to them; nothing here checks or trims either
        ''' value.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the collection as a named member of a parent business object, with both
        ''' arguments handed to the base unchanged; a non-empty name that reaches Me.Name survives
        ''' InitializeClass, which only fills in a default when the name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
        ''' signature that custom serialization needs on a Serializable type; the base class
        ''' restores all state from info, and this class stores nothing extra.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region "   Base Class Overrides   "

        ''' <summary>
        ''' Fixes the identity of the collection: its default name, its namespace, and the interface
        ''' and concrete type pairs that the typed members and the schema depend on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The class name is used only when no name was supplied, so a name given through the
            ' named constructor is kept rather than overwritten.
            If Me.Name.Length = 0 Then Me.Name = "AdvertisingInsertionOrdersViewList"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
            ' The interface has to be assigned before the next line, because that line reads
            ' _ListInterface to look up the concrete list type.
            Me._ListInterface = GetType(IAdvertisingInsertionOrdersViewList)
            Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            ' The same order holds for items: _ItemInterface is set first and then mapped to
            ' _ItemType, which is the type the base can use to build new elements.
            Me._ItemInterface = GetType(IAdvertisingInsertionOrdersView)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Typed default indexer. An index outside 0 to Count-1 returns Nothing instead of
        ''' throwing, so with three items the indexes -1 and 3 both give Nothing while 2 gives the
        ''' third item; callers have to check for Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingInsertionOrdersView Implements IAdvertisingInsertionOrdersViewList.Item

            Get
                ' Both comparisons use And, so both are always evaluated; that is harmless here
                ' because neither one has side effects or can fail.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The stored element is cast to the view interface, and an element that does
                    ' not implement IAdvertisingInsertionOrdersView would raise
                    ' InvalidCastException here rather than returning Nothing.
                    Return CType(MyBase.Item(nIndex), IAdvertisingInsertionOrdersView)
                Else : Return Nothing
                End If
            End Get

        End Property

        ''' <summary>
        ''' Returns Count - 1 after the add, which is the index of the last element. For a list that
        ''' held two items and gets a third, the result is 2; this matches the new item's position
        ''' when the base appends at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IAdvertisingInsertionOrdersView) As Integer Implements IAdvertisingInsertionOrdersViewList.Add

            ' Converting to IBusinessObject selects the base Add overload that takes a business
            ' object; an argument that does not implement IBusinessObject fails the CType with
            ' InvalidCastException before anything is added.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Returns whatever the base AddNew produces as the view interface, with no explicit cast
        ''' written, so the conversion happens at run time on return. Unlike CreateNew, it sets no
        ''' IsNewObjectFlag here.
        ''' </summary>
        Public Overloads Function AddNew() As IAdvertisingInsertionOrdersView Implements IAdvertisingInsertionOrdersViewList.AddNew

            Return MyBase.AddNew()

        End Function

        Public Overloads Function CreateNew() As IAdvertisingInsertionOrdersView Implements IAdvertisingInsertionOrdersViewList.CreateNew

            ' BaseCreateNew supplies the object as an IBusinessObject, most likely an instance of
            ' the item type that InitializeClass resolved.
            Dim oItem As IBusinessObject = Me.BaseCreateNew()
            ' Marks the object as new before the caller sees it, so code that reads
            ' IsNewObjectFlag treats it as not yet saved.
            oItem.IsNewObjectFlag = True
            ' The IBusinessObject is returned through the view interface; this conversion fails at
            ' run time if the created object does not implement IAdvertisingInsertionOrdersView.
            Return oItem

        End Function

        ''' <summary>
        ''' Shadows hides every base member named Remove, not just one overload, so callers that
        ''' hold this class type see only this typed Remove; the cast inside still reaches the base
        ''' implementation.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IAdvertisingInsertionOrdersView) Implements IAdvertisingInsertionOrdersViewList.Remove

            ' Passes the item to the base as an IBusinessObject so that the base Remove overload
            ' for business objects is the one chosen.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region "   Schema   "

        ''' <summary>
        ''' Builds the single schema that maps each view property to a column, then registers it in
        ''' Schemas. Every property is marked ReadOnly, which matches a source of type View.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is named by the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass; if it were Nothing, FullName would throw.
            Dim oSchema As ISchema = New Schema()
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Advertising Insertion Orders View"
            oSchema.TableName = "ADV_INSERTION_ORDERS_VW"
            ' The object type is declared as a view rather than a table, which goes together with
            ' the read-only access set on every property below.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' OrderNumber is the only padded string here with the non-empty PaddingPrefix "1"; the
            ' invoice and customer identifiers below use an empty prefix, so keep this difference
            ' when copying settings.
            Dim oOrderNumberProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oOrderNumberProperty
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the advertising product's order number."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORDER_NO"

            End With
            oSchema.Add(oOrderNumberProperty)


            ' OrderDate is required but, unlike InvoiceDate, is not offered for advanced search.
            Dim oOrderDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oOrderDateProperty
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Date"
                .Description = "This value property displays the date the advertising product was ordered."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"

            End With
            oSchema.Add(oOrderDateProperty)


            ' Both organization identifiers share the TypeRef "ORG", the 8-character limit and
            ' uppercase capitalization, and both are searchable.
            Dim oOrganizationIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oOrganizationIdProperty
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oOrganizationIdProperty)


            Dim oOrganizationUnitIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oOrganizationUnitIdProperty
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oOrganizationUnitIdProperty)


            ' The contract identifier is a Long limited to plus or minus 999999999999, which is
            ' twelve digits and well inside the Long range; unlike most identifiers here it is not
            ' marked required.
            Dim oAdvertisingContractIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oAdvertisingContractIdProperty
                .Name = "AdvertisingContractId"
                .ColumnName = "ADV_CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Advertising Contract Id"
                .Description = "This value property displays the advertising contract ID."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"

            End With
            oSchema.Add(oAdvertisingContractIdProperty)


            ' The year code uses the generic "varchar" TypeRef with MaxLength 8000, like the name
            ' columns further down, rather than a dedicated domain type.
            Dim oAdvertisingRateCardYearCodeProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAdvertisingRateCardYearCodeProperty
                .Name = "AdvertisingRateCardYearCode"
                .ColumnName = "ADV_RATE_CARD_YEAR_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Advertising Rate Card Year Code"
                .Description = "This value property displays the advertising rate card year code."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oAdvertisingRateCardYearCodeProperty)


            Dim oBillMasterCustomerIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBillMasterCustomerIdProperty
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Master Customer Id"
                .Description = "This value property displays the bill-to customer's ID."
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from the runtime parameters at the moment the schema
                ' is built, so the schema records the value current at that point instead of a
                ' fixed width.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oBillMasterCustomerIdProperty)


            ' Subcustomer identifiers are Integers limited to -999 through 999, so any value of
            ' four or more digits, such as 1000, is outside the declared range.
            Dim oBillSubCustomerIdProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oBillSubCustomerIdProperty
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Sub Customer Id"
                .Description = "This value property displays the bill-to customer's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oBillSubCustomerIdProperty)


            ' The ship-to customer identifier copies the bill-to settings exactly: required,
            ' runtime length, uppercase, zero left padding and an empty prefix.
            Dim oShipMasterCustomerIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oShipMasterCustomerIdProperty
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Master Customer Id"
                .Description = "This value property displays the ship-to customer's customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oShipMasterCustomerIdProperty)


            Dim oShipSubCustomerIdProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oShipSubCustomerIdProperty
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "This value property displays the ship-to customer's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oShipSubCustomerIdProperty)


            ' The agency customer pair has the same formatting as the bill-to and ship-to pairs
            ' but is not required, so an order may have no agency.
            Dim oAdvertisingAgencyMasterCustomerIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAdvertisingAgencyMasterCustomerIdProperty
                .Name = "AdvertisingAgencyMasterCustomerId"
                .ColumnName = "ADV_AGENCY_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Advertising Agency Master Customer Id"
                .Description = "This value property displays the advertising agency's master customer ID."
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oAdvertisingAgencyMasterCustomerIdProperty)


            ' The agency subcustomer identifier keeps the -999 to 999 range and searchability of
            ' the other subcustomer fields but drops IsRequired.
            Dim oAdvertisingAgencySubCustomerIdProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oAdvertisingAgencySubCustomerIdProperty
                .Name = "AdvertisingAgencySubCustomerId"
                .ColumnName = "ADV_AGENCY_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Advertising Agency Sub Customer Id"
                .Description = "This value property displays the advertising agency's subcustomer ID."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oAdvertisingAgencySubCustomerIdProperty)


            ' The line number is stored as a Decimal with TypeRef "numeric" yet is limited to -999
            ' through 999, the same range as the subcustomer integers.
            Dim oOrderLineNumberProperty As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oOrderLineNumberProperty
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Line Number"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oOrderLineNumberProperty)


            ' InvoiceNumber has the same 10-character, zero left padding as OrderNumber but an
            ' empty prefix, and it is optional.
            Dim oInvoiceNumberProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oInvoiceNumberProperty
                .Name = "InvoiceNumber"
                .ColumnName = "INVOICE_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Invoice Number"
                .Description = "This value property displays the invoice number."
                .IsValueType = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "INVOICE_NO"
            End With
            oSchema.Add(oInvoiceNumberProperty)


            ' InvoiceDate is optional, unlike OrderDate, but it can be used in advanced search.
            Dim oInvoiceDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oInvoiceDateProperty
                .Name = "InvoiceDate"
                .ColumnName = "INVOICE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Invoice Date"
                .Description = "This value property displays the invoice date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True

            End With
            oSchema.Add(oInvoiceDateProperty)


            ' The property name AdvertisingMedia does not match its column, PARENT_PRODUCT, so
            ' searches and queries have to use ColumnName rather than derive it from Name.
            Dim oAdvertisingMediaProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAdvertisingMediaProperty
                .Name = "AdvertisingMedia"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Advertising Media"
                .Description = "This value property displays the advertising media (parent product)."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"

            End With
            oSchema.Add(oAdvertisingMediaProperty)


            ' The Name string "Subsystem" is the same text that LineStatusCode passes as a code
            ' parameter with its third argument set to True, so changing this Name breaks that
            ' match even though the variable is called oPrimarySubsystemProperty.
            Dim oPrimarySubsystemProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oPrimarySubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem to which the advertising product is related."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUBSYSTEM_CODE"

            End With
            oSchema.Add(oPrimarySubsystemProperty)


            ' Each party has three name columns, label, last-first and search, all varchar with
            ' 8000 characters; of these only the label name is left out of advanced search.
            Dim oBilltoLabelNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBilltoLabelNameProperty
                .Name = "BilltoLabelName"
                .ColumnName = "BILLTO_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Billto Label Name"
                .Description = "This value property displays the bill-to customer's label name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            oSchema.Add(oBilltoLabelNameProperty)


            Dim oBilltoLastFirstNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBilltoLastFirstNameProperty
                .Name = "BilltoLastFirstName"
                .ColumnName = "BILLTO_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Billto Last First Name"
                .Description = "This value property displays the bill-to customer's last/first name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oBilltoLastFirstNameProperty)


            Dim oBilltoSearchNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBilltoSearchNameProperty
                .Name = "BilltoSearchName"
                .ColumnName = "BILLTO_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Billto Search Name"
                .Description = "This value property displays the bill-to customer's search name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oBilltoSearchNameProperty)


            ' The ship-to name columns follow the bill-to pattern exactly, including leaving the
            ' label name out of advanced search.
            Dim oShiptoLabelNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oShiptoLabelNameProperty
                .Name = "ShiptoLabelName"
                .ColumnName = "SHIPTO_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Shipto Label Name"
                .Description = "This value property displays the ship-to customer's label name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            oSchema.Add(oShiptoLabelNameProperty)


            Dim oShiptoLastFirstNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oShiptoLastFirstNameProperty
                .Name = "ShiptoLastFirstName"
                .ColumnName = "SHIPTO_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Shipto Last First Name"
                .Description = "This value property displays the ship-to customer's last/first name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oShiptoLastFirstNameProperty)


            Dim oShiptoSearchNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oShiptoSearchNameProperty
                .Name = "ShiptoSearchName"
                .ColumnName = "SHIPTO_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Shipto Search Name"
                .Description = "This value property displays the ship-to customer's search name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oShiptoSearchNameProperty)


            ' The agency name columns use the same pattern again, and none of them is required
            ' because the agency itself is optional.
            Dim oAgencyLabelNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAgencyLabelNameProperty
                .Name = "AgencyLabelName"
                .ColumnName = "AGENCY_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Agency Label Name"
                .Description = "This value property displays the agency's label name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            oSchema.Add(oAgencyLabelNameProperty)


            Dim oAgencyLastFirstNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAgencyLastFirstNameProperty
                .Name = "AgencyLastFirstName"
                .ColumnName = "AGENCY_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Agency Last First Name"
                .Description = "This value property displays the agency's last/first name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oAgencyLastFirstNameProperty)


            Dim oAgencySearchNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAgencySearchNameProperty
                .Name = "AgencySearchName"
                .ColumnName = "AGENCY_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Agency Search Name"
                .Description = "This value property dispolays the agency's search name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oAgencySearchNameProperty)


            ' Code properties are typed as AppCode rather than String, and the CodeParameter
            ' entries added to them decide which code list applies to them.
            Dim oOrderStatusCodeProperty As CodePropertyInfo = New CodePropertyInfo()
            With oOrderStatusCodeProperty
                .Name = "OrderStatusCode"
                .ColumnName = "ORDER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Order Status Code"
                .Description = "This code property displays the Order Status code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadOnly

                ' Both parameters are given as fixed text with the third argument False: the code
                ' type ORDER_STATUS inside the subsystem "ORD".
                .Parameters.Add(New CodeParameter("Type", "ORDER_STATUS", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))


            End With
            oSchema.Add(oOrderStatusCodeProperty)


            ' This is built like OrderStatusCode, except that its Subsystem parameter is not a
            ' fixed value.
            Dim oLineStatusCodeProperty As CodePropertyInfo = New CodePropertyInfo()
            With oLineStatusCodeProperty
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Line Status Code"
                .Description = "This code property displays the Line Status code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadOnly

                .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
                ' This is the only parameter in the schema whose third argument is True, and its
                ' value is the Name of the Subsystem property defined above, not a literal
                ' subsystem code like "ORD".
                .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))

            End With
            oSchema.Add(oLineStatusCodeProperty)

            ' The schema is added to Schemas only after every property is in place, so the
            ' collection never holds a partly built schema.
            Me.Schemas.Add(oSchema)

        End Sub

        '! Returns a PropertyDescriptorCollection for the attached interface type.
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The concrete item type is resolved from the interface, and then a public static
            ' PropertyDescriptors method is looked for on it, including one inherited from a base
            ' class because of FlattenHierarchy. If no mapping exists and t is Nothing, the
            ' GetMethod call throws.
            Dim t As Type = App.GetAPITypeForInterface(GetType(IAdvertisingInsertionOrdersView))
            Dim oMethodInfo As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the descriptors come from the standard
            ' TypeDescriptor reflection over the concrete type.
            If IsNothing(oMethodInfo) Then
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The method is invoked as a static method with no arguments, and its result is
                ' cast to PropertyDescriptorCollection; a method found with parameters or a
                ' different return type fails at this point.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
