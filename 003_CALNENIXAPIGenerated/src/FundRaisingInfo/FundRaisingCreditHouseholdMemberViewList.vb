' Defines a bindable, serializable collection of fund raising credit household member view items,
' together with the schema that describes each item's columns, types and relationships.
' InitializeClass sets the list and item interfaces and resolves their concrete types through
' [Global].App. InitializeSchema then builds one schema from those settings, so it depends on
' InitializeClass having run first. Fill narrows the shared Filter to a single FundRaisingCreditId
' before handing off to the base collection. The typed access and editing members only cast
' between the item interface and IBusinessObject around the base collection's own calls.
#Region " Imports "

Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core

#End Region

Namespace FundRaisingInfo

  ''' <summary>
  ''' The collection is marked serializable and list-bindable so it can be persisted and bound as a
  ''' list. Its behaviour comes from BusinessObjectCollection; this class adds typing to
  ''' IFundRaisingCreditHouseholdMemberView and the schema definition.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.ListBindable(True), _
     ComponentModel.Bindable(True), ComponentModel.Description("A collection of Fund Raising Credit Household Member View objects")> _
  Public Class FundRaisingCreditHouseholdMemberViewList
    Inherits BusinessObjectCollection
    Implements IFundRaisingCreditHouseholdMemberViewList

#Region " Component Data "

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
    ''' constructor. No field of this class is set here, because type and schema setup lives in the
    ''' overridden InitializeClass and InitializeSchema.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base; nothing in
    ''' this class reads them directly.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list belongs to a parent object. If the base stores the name passed here as
    ''' Name, InitializeClass keeps it, since it only assigns the default when Name has length zero.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the constructor shape the .NET formatter calls when restoring an ISerializable
    ''' object; it only delegates to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity of the collection: the default Name, the namespace enum, and the interface
    ''' and concrete type pairs for both the list and its items, which InitializeSchema relies on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Name.Length is read directly, so Name must not be Nothing at this point. A non-empty name
      ' is left untouched, and an empty one becomes the class name.
      If Me.Name.Length = 0 Then
        Me.Name = "FundRaisingCreditHouseholdMemberViewList"
      End If
      Me.CALNENIXNamespace = [Enumerations].NamespaceEnum.FundRaisingInfo
      Me._ListInterface = GetType(IFundRaisingCreditHouseholdMemberViewList)
      ' The concrete list type comes from [Global].App's mapping for the interface. Whatever
      ' implementation is registered there is what this list reports, with no change needed here.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IFundRaisingCreditHouseholdMemberView)
      ' The item type is resolved the same way from IFundRaisingCreditHouseholdMemberView;
      ' PropertyDescriptors repeats this lookup on its own because it is Shared and cannot read
      ' _ItemType.
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns Fund Raising Credit Household Member View object identified by index number
    ''' </summary>
    ''' <param name="nIndex">Index</param>
    ''' <value>IFundRaisingCreditHouseholdMemberView Object</value>
    ''' <returns>Fund Raising Credit Household Member View object </returns>
    ''' <remarks>Default Property</remarks>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingCreditHouseholdMemberView Implements IFundRaisingCreditHouseholdMemberViewList.Item
      Get
        ' Out-of-range indexes return Nothing instead of raising an error. With three items,
        ' indexes 0 to 2 return items while 3 or -1 return Nothing, so callers must check the
        ' result.
        If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
          ' The base item is cast to the view interface; CType raises InvalidCastException if the
          ' stored object does not implement it.
          Return CType(MyBase.Item(nIndex), IFundRaisingCreditHouseholdMemberView)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Shadows the base Fill so the list is loaded for one fund raising credit at a time.
    ''' </summary>
    Public Overridable Shadows Sub Fill(ByVal FundRaisingCreditId As Long)
      ' The filter is reset before the single FundRaisingCreditId entry is added, so each call
      ' starts over instead of stacking ids from earlier calls onto the same Filter.
      Filter.Reset()
      ' The id is passed as text, so 12345 becomes "12345". The filter key matches the Name of the
      ' only schema property given a KeyPosition, which maps to column FND_CREDIT_ID.
      Filter.Add("FundRaisingCreditId", CStr(FundRaisingCreditId))
      ' The parameterless base Fill runs only after the filter is prepared; calling it before the
      ' two filter lines would load with whatever filter state was current.
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Adds a previously defined Fund Raising Credit Household Member View object to the list.
    ''' </summary>
    ''' <param name="Item">The object to add to the list</param>
    ''' <returns>The index of the added object.</returns>
    Public Function Add(ByVal Item As IFundRaisingCreditHouseholdMemberView) As Integer Implements IFundRaisingCreditHouseholdMemberViewList.Add
      ' The item is handed to the base as IBusinessObject, and the returned index is computed from
      ' Count afterwards rather than taken from the base call.
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports the last position: if the list held 2 items and the add raised Count to 3, the
      ' result is 2. This equals the new item's index only when the base appends to the end.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new Fund Raising Credit Household Member View object to the list.
    ''' </summary>
    ''' <returns>The newly added object</returns>
    Public Shadows Function AddNew() As IFundRaisingCreditHouseholdMemberView Implements IFundRaisingCreditHouseholdMemberViewList.AddNew
      ' Unlike CreateNew, this goes through the base AddNew; the only thing added here is the cast
      ' to the view interface.
      Return CType(MyBase.AddNew(), IFundRaisingCreditHouseholdMemberView)
    End Function

    ''' <summary>
    ''' Returns a new Fund Raising Credit Household Member View object which is not yet associated with the list.
    ''' </summary>
    ''' <returns>The newly created object</returns>
    Public Function CreateNew() As IFundRaisingCreditHouseholdMemberView Implements IFundRaisingCreditHouseholdMemberViewList.CreateNew
      ' Creates an item through BaseCreateNew without inserting it, so Count is unchanged. A
      ' caller that wants the item in the list must pass it to Add afterwards.
      Dim obj As IBusinessObject = BaseCreateNew()
      ' The new-object flag is set explicitly here; AddNew in this class does not set it itself.
      obj.IsNewObjectFlag = True
      Return CType(obj, IFundRaisingCreditHouseholdMemberView)
    End Function

    Public Sub Remove(ByVal Item As IFundRaisingCreditHouseholdMemberView) Implements IFundRaisingCreditHouseholdMemberViewList.Remove
      ' Delegates with a cast to IBusinessObject; the base Remove decides what happens when the
      ' item is not in the list.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this list. Table-level settings come first, then one property
    ''' info per column or relationship, and finally the schema is registered in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema = New Schema

      With Schema
        ' The schema name comes from _ListInterface.FullName, so this method relies on
        ' InitializeClass having set _ListInterface. If it were Nothing, FullName would throw
        ' NullReferenceException.
        .Name = Me._ListInterface.FullName
        .ItemCaption = "Fund Raising Credit Household Member View"
        .TableName = "FND_CREDIT_HH_MEMBER_VW"
        ' CType of the string "False" to Boolean yields False, so the primary search group is
        ' turned off.
        .UsePrimarySearchGroup = CType("False", Boolean)
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table
      End With

      Dim piCustomerHouseholdMemberId As New LongValuePropertyInfo
      With piCustomerHouseholdMemberId
        .Name = "CustomerHouseholdMemberId"
        .ColumnName = "CUS_HH_MEMBER_ID"
        .Type = GetType(System.Int64)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Customer Household Member Id"
        .Description = "Customer Household Member Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0L
        ' Numeric ids share the range 0 to 999999999999 (twelve nines); FundRaisingCreditId and
        ' ProductId use the same bounds.
        .MaxValue = 999999999999L
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      ' The With block only configures the property info; nothing is part of the schema until
      ' Schema.Add is called for it.
      Schema.Add(piCustomerHouseholdMemberId)

      Dim piCustomerHouseholdId As New StringValuePropertyInfo
      With piCustomerHouseholdId
        .Name = "CustomerHouseholdId"
        .ColumnName = "CUS_HOUSEHOLD_ID"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Customer Household Id"
        .Description = "Customer Household Id"
        .IsValueType = True
        .IsRequired = True
        ' The length limit is read from the runtime parameter CustomerIDLength when the schema is
        ' built and converted with CInt. MasterCustomerId uses the same setting, so both customer
        ' id columns always share one limit.
        .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        ' Customer ids are marked for prefix padding with the character 0 and an empty padding
        ' prefix; OrderNumber uses the same scheme but with "1" as its prefix.
        .PaddingDirection = [Enumerations].StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = Convert.ToChar("0")
        .PaddingPrefix = ""
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(piCustomerHouseholdId)

      Dim piLastFirstName As New StringValuePropertyInfo
      With piLastFirstName
        .Name = "LastFirstName"
        .ColumnName = "LAST_FIRST_NAME"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Last First Name"
        .Description = "Last First Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      Schema.Add(piLastFirstName)

      Dim piFundRaisingCreditId As New LongValuePropertyInfo
      With piFundRaisingCreditId
        .Name = "FundRaisingCreditId"
        .ColumnName = "FND_CREDIT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "FND Credit ID"
        .Description = "Fund Raising Credit Id"
        .IsValueType = True
        .IsRequired = True
        ' FundRaisingCreditId is the only property in this schema with a KeyPosition, making it
        ' the sole key column, and it is the same value Fill filters on.
        .KeyPosition = 1
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(piFundRaisingCreditId)

      Dim piOrganizationId As New StringValuePropertyInfo
      With piOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        ' Organization and unit ids are both limited to 8 all-caps characters, and both take part
        ' in the order detail link defined further down.
        .MaxLength = 8
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(piOrganizationId)

      Dim piOrganizationUnitId As New StringValuePropertyInfo
      With piOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(piOrganizationUnitId)

      Dim piMasterCustomerId As New StringValuePropertyInfo
      With piMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .PaddingDirection = [Enumerations].StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = Convert.ToChar("0")
        .PaddingPrefix = ""
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(piMasterCustomerId)

      Dim piSubCustomerId As New IntegerValuePropertyInfo
      With piSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' SubCustomerId sets a maximum of 999 but no MinValue, unlike the Long id properties,
        ' which set both bounds.
        .MaxValue = 999
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(piSubCustomerId)

      Dim piTransactionDate As New DateValuePropertyInfo
      With piTransactionDate
        .Name = "TransactionDate"
        .ColumnName = "TXN_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Txn Date"
        .Description = "Transaction Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(piTransactionDate)

      Dim piSoftCreditFlag As New BooleanValuePropertyInfo
      With piSoftCreditFlag
        .Name = "SoftCreditFlag"
        .ColumnName = "SOFT_CREDIT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Soft Credit"
        .Description = "Soft Credit"
        .IsValueType = True
        ' SoftCreditFlag is not marked required and defaults to False.
        .DefaultValue = False
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      Schema.Add(piSoftCreditFlag)

      Dim piCampaign As New StringValuePropertyInfo
      With piCampaign
        .Name = "Campaign"
        .ColumnName = "CAMPAIGN"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Campaign"
        .Description = "Campaign"
        .IsValueType = True
        ' Campaign, Fund and Appeal follow one pattern: optional, at most 24 characters, all caps,
        ' each with its own code TypeRef.
        .MaxLength = 24
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "CAMPAIGN_CODE"
      End With
      Schema.Add(piCampaign)

      Dim piFund As New StringValuePropertyInfo
      With piFund
        .Name = "Fund"
        .ColumnName = "FUND"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Fund"
        .Description = "Fund"
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "FUND_CODE"
      End With
      Schema.Add(piFund)

      Dim piAppeal As New StringValuePropertyInfo
      With piAppeal
        .Name = "Appeal"
        .ColumnName = "APPEAL"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Appeal"
        .Description = "Appeal"
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "APPEAL_CODE"
      End With
      Schema.Add(piAppeal)

      Dim piDescription As New StringValuePropertyInfo
      With piDescription
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "Description"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      Schema.Add(piDescription)

      Dim piCreditAmount As New DecimalValuePropertyInfo
      With piCreditAmount
        .Name = "CreditAmount"
        .ColumnName = "CREDIT_AMOUNT"
        .Type = GetType(System.Decimal)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Credit Amount"
        .Description = "Credit Amount"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        ' CreditAmount is required, defaults to 0 and is capped at 9999999999999.99, which is
        ' thirteen whole digits with two decimals; no MinValue is set.
        .MaxValue = 9999999999999.99D
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(piCreditAmount)

      Dim piAckLetterPrintDate As New DateValuePropertyInfo
      With piAckLetterPrintDate
        .Name = "AckLetterPrintDate"
        .ColumnName = "ACK_LETTER_PRINT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Print Date"
        .Description = "Acknowledgement Letter Print Date"
        .IsValueType = True
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(piAckLetterPrintDate)

      Dim piComments As New StringValuePropertyInfo
      With piComments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      Schema.Add(piComments)

      Dim piProductId As New LongValuePropertyInfo
      With piProductId
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Product ID"
        .Description = ""
        .IsValueType = True
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(piProductId)

      Dim piOrderNumber As New StringValuePropertyInfo
      With piOrderNumber
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Order Number"
        .Description = ""
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = [Enumerations].StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = Convert.ToChar("0")
        ' OrderNumber pairs a "1" padding prefix with zero prefix padding under a MaxLength of 10.
        ' It is also one of the four values that link each item to its order detail below.
        .PaddingPrefix = "1"
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      Schema.Add(piOrderNumber)

      Dim piOrderLineNumber As New IntegerValuePropertyInfo
      With piOrderLineNumber
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(System.Int32)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Line"
        .Description = ""
        .IsValueType = True
        .MaxValue = 999
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      Schema.Add(piOrderLineNumber)

      Dim piProductTypeCode As New StringValuePropertyInfo
      With piProductTypeCode
        .Name = "ProductTypeCode"
        .ColumnName = "PRODUCT_TYPE_CODE"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = ""
        .Description = ""
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = [Enumerations].CapitalizationRuleEnum.AllCaps
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(piProductTypeCode)

      Dim piDonorName As New StringValuePropertyInfo
      With piDonorName
        .Name = "DonorName"
        .ColumnName = "DONOR_NAME"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Donor"
        .Description = ""
        .IsValueType = True
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      Schema.Add(piDonorName)

      ' Code properties carry no TypeRef. Instead, two CodeParameter entries, Type CREDIT_TYPE and
      ' Subsystem FND, parameterize the AppCode values this property uses.
      Dim piCreditTypeCode As New CodePropertyInfo
      With piCreditTypeCode
        .Name = "CreditTypeCode"
        .ColumnName = "CREDIT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = [Enumerations].PropertyTypeEnum.EnumeratedType
        .Type = GetType(AppCode)
        .Caption = "Credit Type"
        .Description = "Credit Type"
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "CREDIT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      Schema.Add(piCreditTypeCode)

      ' Built the same way as CreditTypeCode; it differs only in name, column, captions and the
      ' Type parameter CREDIT_ROLE.
      Dim piCreditRoleCode As New CodePropertyInfo
      With piCreditRoleCode
        .Name = "CreditRoleCode"
        .ColumnName = "CREDIT_ROLE_CODE"
        .IsValueType = True
        .PropertyType = [Enumerations].PropertyTypeEnum.EnumeratedType
        .Type = GetType(AppCode)
        .Caption = "Credit Role"
        .Description = "Credit Role"
        .AccessModifier = [Enumerations].AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "CREDIT_ROLE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      End With
      Schema.Add(piCreditRoleCode)

      ' A list property with no ColumnName. It describes a composition link to the IProducts
      ' collection with MinOccurs 0 and MaxOccurs 1, so an item has at most one related product.
      Dim piProduct As New ListPropertyInfo
      With piProduct
        .Name = "ProductInfo"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = [Enumerations].PropertyTypeEnum.List
        .Caption = "Product"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The single pair matches this item's ProductId to the product's ProductId, with Source
        ' propagation flags.
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, [Enumerations].ValuePropogationFlags.Source))
        .Relationship.RelationshipType = [Enumerations].RelationshipTypeEnum.Composition
        .AccessModifier = [Enumerations].AccessModifiers.Public
      End With
      Schema.Add(piProduct)

      ' Order detail links need four matching values rather than one. Organization, organization
      ' unit, order number and line number together identify the related IOrderDetail, again with
      ' zero or one match allowed.
      Dim piOrderInfo As New ListPropertyInfo
      With piOrderInfo
        .Name = "OrderDetailInfo"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
        .PropertyType = [Enumerations].PropertyTypeEnum.List
        .Caption = "Order"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, [Enumerations].ValuePropogationFlags.Source))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, [Enumerations].ValuePropogationFlags.Source))
        .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, [Enumerations].ValuePropogationFlags.Source))
        .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, [Enumerations].ValuePropogationFlags.Source))
        .Relationship.RelationshipType = [Enumerations].RelationshipTypeEnum.Composition
        .AccessModifier = [Enumerations].AccessModifiers.Public
      End With
      Schema.Add(piOrderInfo)

      ' Unlike the other data properties, ProductTypeDescription sets no ColumnName and no
      ' TypeRef.
      Dim piProductTypeDescription As New StringValuePropertyInfo
      With piProductTypeDescription
        .Name = "ProductTypeDescription"
        .Type = GetType(System.String)
        .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
        .Caption = "Gift Type"
        .Description = ""
        .IsValueType = True
        .AccessModifier = [Enumerations].AccessModifiers.Public
      End With
      Schema.Add(piProductTypeDescription)

      ' The schema is added to Schemas only after every property info is attached, so it is
      ' registered in its finished form.
      Me.Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Shared, so item property descriptors can be requested without any list or item instance,
    ''' using only the interface-to-type mapping in [Global].App.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Get our Business Object Type
      Dim objBusinessObjectType As Type = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingCreditHouseholdMemberView))

      ' Look for the Static function on the concrete type
      Dim mi As System.Reflection.MethodInfo = objBusinessObjectType.GetMethod("PropertyDescriptors",
                                                                               Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or
                                                                               Reflection.BindingFlags.FlattenHierarchy)

      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
      ' concrete type be found too. On the Invoke path, Nothing is passed as both target and
      ' arguments, which fits only a parameterless static method, and CType throws if the result
      ' is not a PropertyDescriptorCollection.
      If mi Is Nothing Then
        ' No Static Function Exists, so fallback on to the built-in Reflection Based function
        Return System.ComponentModel.TypeDescriptor.GetProperties(objBusinessObjectType)
      Else
        ' Static Function Exists so Invoke it.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class

End Namespace
