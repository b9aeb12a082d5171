' Holds a read-only list of membership renewal order rows read from the WEB_MBR_RENEWAL_ORDER_VW
' database view, and exposes them through the IWebMembershipRenewalOrderViewList and
' IWebMembershipRenewalOrderView interfaces. InitializeClass records the list and item interfaces
' and resolves their concrete types through App. InitializeSchema then uses the list interface's
' full name to build the schema that maps each item property to a view column, a code lookup or a
' related child list. Callers load rows by order number and product id, which replaces the
' inherited Filter with those two key fields before the inherited parameterless Fill runs. The
' remaining typed members wrap the untyped base collection by casting between IBusinessObject and
' the item interface.
Option Strict On
Imports System.ComponentModel

Imports CALNENIX.API.Core

Namespace WebInfo
    ''' <summary>
    ''' A collection of Web Membership Renewal Order View objects
    ''' </summary>
    <System.Serializable(), ListBindable(True), Description("A collection of Web Membership Renewal Order View objects"), Bindable(True)> Public Class WebMembershipRenewalOrderViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList

        ' These are necessary for the serialization process when sending objects to the client.
        Public Sub New()
            ' Passes straight to the base constructor. The collection's name, types and schema are
            ' not set here but by the InitializeClass and InitializeSchema overrides.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hands the organization and organization unit ids to the base collection unchanged, with
        ''' no checks in this class. The schema below caps both OrganizationId and
        ''' OrganizationUnitId at 8 characters and marks them for upper-casing.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the list as a named child of ParentObject. A non-empty Name given here is kept,
        ''' because InitializeClass only assigns the default name when Name has length 0.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor: the serialization info and streaming context are
            ' forwarded unchanged to the base class.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Set the values for the class name and define database as a primary source of items 
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name supplied through a constructor takes
            ' precedence over the default.
            If Name.Length = 0 Then
                Name = "WebMembershipRenewalOrderViewList"
            End If
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
            ' Each interface is stored before it is looked up, because App.GetAPITypeForInterface
            ' maps the interface to its concrete API type. _ListInterface must also be set before
            ' InitializeSchema reads its FullName.
            _ListInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView)
            ' _ItemType comes from the same interface lookup that PropertyDescriptors performs, so
            ' both resolve the item class through the same call.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer with a typed one. An index outside 0 to Count-1 returns Nothing
        ''' instead of throwing: with 3 items, Item(2) gives the third item, while Item(3) and
        ''' Item(-1) give Nothing, so callers must check the result.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView
            Get
                ' And evaluates both comparisons, but neither has side effects, so the outcome
                ' matches a short-circuit test.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one order and product. OrderNumber and ProductId are the schema's two
        ''' key fields (KeyPosition 1 and 2), so one call narrows the view to that key pair.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As System.String, ByVal ProductId As System.Int32)
            ' Reset comes first so that criteria left from an earlier Fill cannot combine with the
            ' new OrderNumber and ProductId values.
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            ' Filter values are passed as strings, so the integer is converted with CStr;
            ' ProductId 42 becomes "42".
            Filter.Add("ProductId", CStr(ProductId))
            ' Runs the inherited parameterless Fill, which works from the filter just built, so
            ' both values must be added before this call.
            Fill()
        End Sub

        ''' <summary>
        ''' Add an existing object to this collection
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView) As Integer Implements CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList.Add
            ' The cast to IBusinessObject hands the item to the untyped base Add; an object that
            ' does not implement IBusinessObject fails at this CType.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns the index of the new item as the last position after the add: adding to an
            ' empty list gives Count 1 and returns 0, and adding to a list of 4 returns 4.
            Add = Count - 1
        End Function

        ''' <summary>
        ''' Add a new item to this collection
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView Implements CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList.AddNew
            ' The base collection creates the item, and it is then cast back to the item
            ' interface. This cast relies on the base producing an object that implements
            ' IWebMembershipRenewalOrderView; otherwise CType throws InvalidCastException.
            Return CType(MyBase.AddNew(), CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView)
        End Function

        ''' <summary>
        ''' Create a new item of type WebMembershipRenewalOrderView for this collection
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView Implements CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList.CreateNew
            ' BaseCreateNew builds the object, but this method does not put it in the collection;
            ' pass the result to Add to include it.
            Dim obj As IBusinessObject = BaseCreateNew()
            ' CreateNew sets the new-object flag itself. AddNew in this class leaves that to the
            ' base, so the two paths are not interchangeable without checking the flag.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView)
        End Function

        ''' <summary>
        ''' Remove an object of type WebMembershipRenewalOrderView from this collection
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView) Implements CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList.Remove
            ' Casts back to IBusinessObject for the untyped base Remove, which does the matching
            ' and removal.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds the item schema. Every property is marked ReadOnly and the source is a database
        ''' view. The key is OrderNumber then ProductId, which is the same pair that Fill filters
        ''' on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As ISchema = New CALNENIX.API.Core.Schema()
            ' Reads _ListInterface, so InitializeClass must have run first; if _ListInterface were
            ' still Nothing, FullName would throw NullReferenceException.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Web Membership Renewal Order View"
            oSchema.TableName = "WEB_MBR_RENEWAL_ORDER_VW"
            ' Declares the source as a view rather than a table. Together with the ReadOnly
            ' modifiers below, nothing in this schema describes a writable column.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim piOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and unit ids share the same 8-character limit, upper-case rule and
                ' ORG type reference.
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            ' End Property Initialization
            oSchema.Add(piOrganizationId)

            Dim piOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            ' End Property Initialization
            oSchema.Add(piOrganizationUnitId)

            Dim piOrderNumber As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' First key part; ProductId below is the second, and Fill filters on exactly these
                ' two.
                .KeyPosition = 1
                .MaxLength = 10
                ' Order numbers are declared for left padding with '0' up to MaxLength 10, with
                ' PaddingPrefix "1". How the prefix combines with the padding is handled by the
                ' string property info, not here.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORDER_NO"
            End With
            ' End Property Initialization
            oSchema.Add(piOrderNumber)

            Dim piShipMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Ship Master Customer Id"
                .Description = "Ship Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from a runtime parameter, so the allowed customer id
                ' length can differ between installations; the bill customer id below uses the
                ' same setting.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' Customer ids are left-padded with '0' like order numbers, but with an empty
                ' PaddingPrefix instead of "1".
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            ' End Property Initialization
            oSchema.Add(piShipMasterCustomerId)

            Dim piShipSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' Begin Property Initialization
            With piShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Sub customer ids are limited to -999 through 999, so negative values pass; the
                ' bill sub customer id uses the same range.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            ' End Property Initialization
            oSchema.Add(piShipSubCustomerId)

            Dim piProductId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' Begin Property Initialization
            With piProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                ' Second key part. Unlike OrderNumber, ProductId does not set IsRequired. Its
                ' upper bound is Integer.MaxValue, so only the lower bound actually narrows it.
                .KeyPosition = 2
                ' Product ids in this view start at 1.
                .MinValue = 1
                .MaxValue = Integer.MaxValue
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            ' End Property Initialization
            oSchema.Add(piProductId)

            Dim piDescription As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piDescription
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .MaxLength = 500
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piDescription)

            ' ParentProduct, like ProductCode and the five user-defined fields, sets no MaxLength,
            ' so this schema places no length limit on it.
            Dim piParentProduct As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piParentProduct
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With
            ' End Property Initialization
            oSchema.Add(piParentProduct)

            Dim piCurrencyCode As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piCurrencyCode
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Currency Code"
                .Description = "Currency Code"
                .IsValueType = True
                ' CurrencyCode is also one of the two join values for AlternateMemberships below,
                ' so it decides which alternate rows match this item.
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piCurrencyCode)

            Dim piBillMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piBillMasterCustomerId
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill Master Customer Id"
                .Description = "Bill Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The billing customer mirrors the shipping customer: same length parameter,
                ' upper-casing, left zero padding, empty prefix and CUSTOMER_ID type reference.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            ' End Property Initialization
            oSchema.Add(piBillMasterCustomerId)

            Dim piBillSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' Begin Property Initialization
            With piBillSubCustomerId
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill Sub Customer Id"
                .Description = "Bill Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            ' End Property Initialization
            oSchema.Add(piBillSubCustomerId)

            Dim piProductCode As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piProductCode
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Code"
                .Description = "Product Code"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With
            ' End Property Initialization
            oSchema.Add(piProductCode)

            ' The five user-defined fields differ only in their number, name and column; each is a
            ' read-only string with no length limit.
            Dim piUserDefinedField1 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piUserDefinedField1
                .Name = "UserDefinedField1"
                .ColumnName = "USER_DEFINED_FIELD_1"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "UserDefinedField1"
                .Description = "UserDefinedField1"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piUserDefinedField1)

            Dim piUserDefinedField2 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piUserDefinedField2
                .Name = "UserDefinedField2"
                .ColumnName = "USER_DEFINED_FIELD_2"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "UserDefinedField2"
                .Description = "UserDefinedField2"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piUserDefinedField2)

            Dim piUserDefinedField3 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piUserDefinedField3
                .Name = "UserDefinedField3"
                .ColumnName = "USER_DEFINED_FIELD_3"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "UserDefinedField3"
                .Description = "UserDefinedField3"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piUserDefinedField3)

            Dim piUserDefinedField4 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piUserDefinedField4
                .Name = "UserDefinedField4"
                .ColumnName = "USER_DEFINED_FIELD_4"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "UserDefinedField4"
                .Description = "UserDefinedField4"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piUserDefinedField4)

            Dim piUserDefinedField5 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piUserDefinedField5
                .Name = "UserDefinedField5"
                .ColumnName = "USER_DEFINED_FIELD_5"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "UserDefinedField5"
                .Description = "UserDefinedField5"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piUserDefinedField5)

            Dim piShipLabelName As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piShipLabelName
                .Name = "ShipLabelName"
                ' The column is LABEL_NAME without a SHIP_ prefix; only the property name and
                ' caption tie it to the ship customer.
                .ColumnName = "LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Ship Customer Label Name"
                .Description = ""
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            ' End Property Initialization
            oSchema.Add(piShipLabelName)

            ' The cycle dates are plain DateTime values with no range set, and this schema does
            ' not check that CycleBeginDate comes before CycleEndDate.
            Dim piCycleBeginDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Begin Property Initialization
            With piCycleBeginDate
                .Name = "CycleBeginDate"
                .ColumnName = "CYCLE_BEGIN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Cycle Begin Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            ' End Property Initialization
            oSchema.Add(piCycleBeginDate)

            Dim piCycleEndDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Begin Property Initialization
            With piCycleEndDate
                .Name = "CycleEndDate"
                .ColumnName = "CYCLE_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Cycle End Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            ' End Property Initialization
            oSchema.Add(piCycleEndDate)

            Dim piShortName As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piShortName
                .Name = "ShortName"
                .ColumnName = "SHORT_NAME"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Short Name"
                .Description = "Product Short Name"
                .IsValueType = True
                ' ShortName is required but sets no MaxLength.
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            ' End Property Initialization
            oSchema.Add(piShortName)

            ' Code lookup properties set the lookup class as Type instead of a CLR value type.
            ' MemberGroup sets the string MEMBER_GROUP as its DefaultValue and adds no parameters.
            Dim piMemberGroup As New CALNENIX.API.Core.CodePropertyInfo
            ' Begin Property Initialization
            With piMemberGroup
                .Name = "MemberGroup"
                .ColumnName = "MEMBER_GROUP"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeLookup
                .Type = GetType(CALNENIX.API.Core.MemberGroupLookup)
                .Caption = "Member Group"
                .Description = "Member Group"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .DefaultValue = "MEMBER_GROUP"
            End With
            ' End Property Initialization
            oSchema.Add(piMemberGroup)

            Dim piRateStructure As New CALNENIX.API.Core.CodePropertyInfo
            ' Begin Property Initialization
            With piRateStructure
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeLookup
                .Type = GetType(CALNENIX.API.Core.OrderDetailRateStructure)
                .Caption = "Rate Structure"
                .Description = "Rate Structure"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                ' The rate structure lookup is given one CodeParameter on the PRODUCT_ID column,
                ' which ties its codes to the item's product.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ProductId", "PRODUCT_ID", True))
            End With
            ' End Property Initialization
            oSchema.Add(piRateStructure)

            Dim piRateCode As New CALNENIX.API.Core.CodePropertyInfo
            ' Begin Property Initialization
            With piRateCode
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeLookup
                .Type = GetType(CALNENIX.API.Core.OrderRateCode)
                .Caption = "Rate Code"
                .Description = "Rate Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                ' Rate code takes two CodeParameters, PRODUCT_ID and RATE_STRUCTURE, so its lookup
                ' is tied to both the product and the rate structure column.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("RATE_STRUCTURE", "RATE_STRUCTURE", True))
            End With
            ' End Property Initialization
            oSchema.Add(piRateCode)

            ' Details has no ColumnName: it is not a view column but a child list joined by key.
            Dim piDetails As New CALNENIX.API.Core.ListPropertyInfo
            ' Begin Property Initialization
            With piDetails
                .Name = "Details"
                .Type = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailViewList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Details"
                .Description = "Details"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Details rows are linked one-to-many by matching this item's OrderNumber to the
                ' child's OrderNumber. Only OrderNumber is paired; ProductId is not part of this
                ' link.
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            ' End Property Initialization
            oSchema.Add(piDetails)

            Dim piAlternateMemberships As New CALNENIX.API.Core.ListPropertyInfo
            ' Begin Property Initialization
            With piAlternateMemberships
                .Name = "AlternateMemberships"
                .Type = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltViewList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Alternate Memberships"
                .Description = "Alternate Memberships"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Alternate memberships match on two pairs: this item's ProductId against the
                ' child's RelatedProductId, and CurrencyCode against CurrencyCode. With ProductId
                ' 42 and CurrencyCode USD, only children whose RelatedProductId is 42 and whose
                ' CurrencyCode is USD pair with this item.
                .Relationship.Add(New RelationshipPair("ProductId", "RelatedProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            ' End Property Initialization
            oSchema.Add(piAlternateMemberships)

            ' This property and the two after it have no ColumnName, so no view column is mapped
            ' to them in this schema.
            Dim piAlternateMembershipLookup As New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Begin Property Initialization
            With piAlternateMembershipLookup
                .Name = "AlternateMembershipLookup"
                .Type = GetType(ICode)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Alternate Memberships"
                .Description = "Alternate Membership Lookup"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            ' End Property Initialization
            oSchema.Add(piAlternateMembershipLookup)

            Dim piQualifiedRateStructures As New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Begin Property Initialization
            With piQualifiedRateStructures
                .Name = "QualifiedRateStructures"
                ' Typed as a plain ArrayList, so the schema says nothing about the element type.
                .Type = GetType(ArrayList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Qualified Rate Structures"
                .Description = "Qualified Rate Structures"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            ' End Property Initialization
            oSchema.Add(piQualifiedRateStructures)

            Dim piOrderTotal As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Begin Property Initialization
            With piOrderTotal
                .Name = "OrderTotal"
                ' OrderTotal is declared as a String, not a numeric type.
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Total"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            ' End Property Initialization
            oSchema.Add(piOrderTotal)

            ' Registering the schema is the last step; the property infos built above are attached
            ' to the collection only through this call.
            Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Shared, so it can be called without an instance. It describes the properties of the
        ''' concrete item type resolved from the item interface, not those of the list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim APIType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView))
            ' FlattenHierarchy lets the search also find a public static PropertyDescriptors
            ' declared on a base class of the item type.
            Dim PropertyDescriptorsMethod As Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors",
                Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type offers no such static method, the standard TypeDescriptor
            ' properties of the concrete type are returned instead.
            If PropertyDescriptorsMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(APIType)
            Else
                ' Invoked with no instance and no arguments, which suits a static parameterless
                ' method; the returned object is cast to PropertyDescriptorCollection.
                Return CType(PropertyDescriptorsMethod.Invoke(Nothing, Nothing),
                    System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace
