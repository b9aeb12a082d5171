' InitializeSchema builds the one schema for this collection: it describes the SUB_AUDIT_NEW_RENEW
' table as thirty property definitions and then registers it with the collection. Each definition
' is a PropertyInfo object whose subclass matches its data type. A With block fills in the
' property name, database column, .NET type, caption, validation bounds and type reference, and
' the definition is then added to the schema. The last definition is a list property. It has no
' column and instead links a child detail collection to each row through SubAuditNewRenewalId. The
' schema name comes from _ListInterface, so InitializeClass must already have assigned that field.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace SubscriptionInfo

Partial Public Class SubscriptionAuditNewRenewals

    Inherits CALNENIX.API.Core.BusinessObjectCollection


#Region "Define Schema"

    ''' <summary>
    ''' Initializes the schema.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()


        ' The schema is filled in locally and only added to Me.Schemas on the last line, so an
        ' exception partway through leaves nothing half-built registered on the collection.
        Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        ' Uses the full name of the list interface type that InitializeClass stores in
        ' _ListInterface; if that field were still Nothing this line would throw a
        ' NullReferenceException.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Subscription Audit New Renewal"
        ' Every ColumnName set below names a column of this table; the Details list property is
        ' the only definition without one.
        oSchema.TableName = "SUB_AUDIT_NEW_RENEW"
        ' Marks the source as a plain table rather than another kind of database object.
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' One local per schema property, thirty in all. The PropertyInfo subclass chosen for each
        ' must agree with the .Type assigned later: Long, String, Date, Decimal or Boolean for
        ' value properties, AppCode for code properties, and a collection interface for the list
        ' property.
        Dim pSubAuditNewRenewalId As CALNENIX.API.Core.LongValuePropertyInfo
        Dim pOrganization As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pOrganizationUnit As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pParentProduct As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pProductCode As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pIssueDate As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pOrderNumber As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pOrderLineNumber As CALNENIX.API.Core.DecimalValuePropertyInfo
        Dim pOrderDate As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pRenewalDate As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pCycleBeginDate As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pCycleEndDate As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pNewRenewalFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
        Dim pOrderQty As CALNENIX.API.Core.LongValuePropertyInfo
        Dim pRateStructure As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pPrice As CALNENIX.API.Core.DecimalValuePropertyInfo
        Dim pLength As CALNENIX.API.Core.DecimalValuePropertyInfo
        Dim pIssues As CALNENIX.API.Core.DecimalValuePropertyInfo
        Dim pAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
        ' These six code properties share a pattern: PropertyTypeEnum.Code, type AppCode,
        ' required, and a single "Type" parameter naming their code type.
        Dim pAuditAgencyCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pMembershipSubCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pRateCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pQualificationCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pHowOrderedCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pIncentiveCode As CALNENIX.API.Core.CodePropertyInfo
        ' Details is the only list property; it describes a related child collection instead of a
        ' column value.
        Dim pDetails As CALNENIX.API.Core.ListPropertyInfo

        'SubAuditNewRenewalId (KEY PROPERTY)
        pSubAuditNewRenewalId = New CALNENIX.API.Core.LongValuePropertyInfo
        ' Key property: defined first, required, and the only definition with a KeyPosition.
        With pSubAuditNewRenewalId
            .Name = "SubAuditNewRenewalId"
            .ColumnName = "SUB_AUDIT_NEW_RENEW_ID"
            ' Long matches the LongValuePropertyInfo subclass; the Fill overload in the collection
            ' passes this value to the filter as a string via CStr.
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Audit New Renewal ID"
            .Description = "This value property displays the audit new renewal ID."
            .IsValueType = True
            .IsRequired = True

            ' Indicates if this property is a key property. 
            ' The integer value determines the order of the keys.
            ' Values above 0 indicate key property
            ' Value 0 indicates not a key property
            .KeyPosition = 1

            ' The bounds are twelve nines, ±999,999,999,999, which is well beyond Integer.MaxValue
            ' (2,147,483,647), so these literals are typed as Long. A value of 1,000,000,000,000
            ' falls just outside.
            .MinValue = -999999999999
            .MaxValue = +999999999999
            ' Every property in this schema, including the key and the Details list, is declared
            ' PublicReadOnly.
            .AccessModifier = AccessModifiers.PublicReadOnly
            ' NUMERIC_ID is used only by the key; other TypeRef labels are shared, such as ORG,
            ' PRODUCT_CODE, USER_ID and datetime.
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(pSubAuditNewRenewalId)

        'Organization ID
        pOrganization = New CALNENIX.API.Core.StringValuePropertyInfo
        With pOrganization
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization IDs allow at most eight characters and carry the Uppercase
            ' capitalization rule; the organization unit below uses the same limits.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicReadOnly
            ' Both organization properties share the ORG type reference.
            .TypeRef = "ORG"
        End With
        oSchema.Add(pOrganization)

        'Organization Unit ID
        pOrganizationUnit = New CALNENIX.API.Core.StringValuePropertyInfo
        With pOrganizationUnit
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "ORG"
        End With
        oSchema.Add(pOrganizationUnit)

        'Parent Product
        pParentProduct = New CALNENIX.API.Core.StringValuePropertyInfo
        With pParentProduct
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            .IsRequired = True
            ' ParentProduct and ProductCode are configured the same way: required, at most 24
            ' characters, TypeRef PRODUCT_CODE, and with no capitalization rule, unlike the
            ' 24-character RateStructure.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(pParentProduct)

        'Product Code
        pProductCode = New CALNENIX.API.Core.StringValuePropertyInfo
        With pProductCode
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(pProductCode)

        'IssueDate
        pIssueDate = New CALNENIX.API.Core.DateValuePropertyInfo
        With pIssueDate
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            ' Date values use DateValuePropertyInfo and the "datetime" TypeRef, as do the other
            ' six date properties.
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date."
            .IsValueType = True
            ' IssueDate and OrderDate are required, but RenewalDate, CycleBeginDate and
            ' CycleEndDate leave IsRequired unset.
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pIssueDate)

        'Order Number
        pOrderNumber = New CALNENIX.API.Core.StringValuePropertyInfo
        With pOrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            ' The order number allows at most ten characters and is the only property in this
            ' schema with padding settings.
            .MaxLength = 10
            ' The value is padded on the left with the '0' character and carries a PaddingPrefix
            ' of "1"; the PropertyInfo class decides how these settings are applied.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "ORDER_NO"
        End With
        oSchema.Add(pOrderNumber)

        'Line #
        pOrderLineNumber = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With pOrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            ' The line number is stored as Decimal, not as an integer type, which is why it uses
            ' DecimalValuePropertyInfo.
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            ' The range ±999 allows three digits either side of zero; Length and Issues use the
            ' same bounds.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        oSchema.Add(pOrderLineNumber)

        'OrderDate
        pOrderDate = New CALNENIX.API.Core.DateValuePropertyInfo
        With pOrderDate
            .Name = "OrderDate"
            .ColumnName = "ORDER_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Order Date"
            .Description = "This value property displays the date the order was placed."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pOrderDate)

        'RenewalDate
        pRenewalDate = New CALNENIX.API.Core.DateValuePropertyInfo
        With pRenewalDate
            .Name = "RenewalDate"
            .ColumnName = "RENEWAL_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Renewal Date"
            .Description = "This value property displays the renewal date."
            ' No IsRequired here, so the renewal date is optional, as are the two cycle dates that
            ' follow.
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pRenewalDate)

        'CycleBeginDate
        pCycleBeginDate = New CALNENIX.API.Core.DateValuePropertyInfo
        With pCycleBeginDate
            .Name = "CycleBeginDate"
            .ColumnName = "CYCLE_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Begin Date"
            .Description = "This value property displays the cycle begin date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pCycleBeginDate)

        'CycleEndDate
        pCycleEndDate = New CALNENIX.API.Core.DateValuePropertyInfo
        With pCycleEndDate
            .Name = "CycleEndDate"
            .ColumnName = "CYCLE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the cycle end date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pCycleEndDate)

        'NewRenewalFlag
        pNewRenewalFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With pNewRenewalFlag
            .Name = "NewRenewalFlag"
            .ColumnName = "NEW_RENEW_FLAG"
            ' The only Boolean property. It is not required and uses the YES_NO type reference.
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "New Renewal"
            .Description = "This value property allows for the setting of the New Renewal flag."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(pNewRenewalFlag)

        'Order Quantity
        pOrderQty = New CALNENIX.API.Core.LongValuePropertyInfo
        With pOrderQty
            .Name = "OrderQuantity"
            .ColumnName = "ORDER_QTY"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Quantity"
            .Description = "This value property displays the order quantity."
            .IsValueType = True
            .IsRequired = True
            ' The bounds are ten nines, ±9,999,999,999, which exceeds the Integer range, so the
            ' quantity is a Long like the key.
            .MinValue = -9999999999
            .MaxValue = +9999999999

            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "QUANTITY"
        End With
        oSchema.Add(pOrderQty)

        'Rate Structure
        pRateStructure = New CALNENIX.API.Core.StringValuePropertyInfo
        ' RateStructure is a string field with TypeRef CODE_TYPE, separate from the RateCode code
        ' property defined further down.
        With pRateStructure
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Rate Structure"
            .Description = "This value property displays the rate structure."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            ' Unlike the product fields of the same 24-character width, the rate structure is
            ' uppercased.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "CODE_TYPE"
        End With
        oSchema.Add(pRateStructure)

        'Price
        pPrice = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With pPrice
            .Name = "Price"
            .ColumnName = "PRICE"
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Price"
            .Description = "This value property displays the price."
            .IsValueType = True
            .IsRequired = True
            ' The D suffix makes these Decimal literals: ten integer digits and two decimal
            ' places, so 9,999,999,999.99 is the largest value allowed.
            .MinValue = -9999999999.99D
            .MaxValue = +9999999999.99D
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "PRICE"
        End With
        oSchema.Add(pPrice)

        'Subscription Length
        pLength = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With pLength
            .Name = "Length"
            .ColumnName = "LENGTH"
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Length"
            .Description = "This value property displays the length of the subscription."
            .IsValueType = True
            .IsRequired = True
            ' Length and Issues are Decimal with the same three-digit range as the order line
            ' number.
            .MinValue = -999
            .MaxValue = +999
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        oSchema.Add(pLength)

        'Subscription Issues
        pIssues = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With pIssues
            .Name = "Issues"
            .ColumnName = "ISSUES"
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Issues"
            .Description = "This value property displays the number of issues in the subscription."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = +999
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        oSchema.Add(pIssues)

        'The USER who added this record 
        pAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn leave IsRequired unset.
        With pAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' User IDs allow at most twenty characters, are uppercased, and use TypeRef USER_ID;
            ' ChangedBy uses the same settings.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(pAddedBy)

        'Date that this record was added  
        pAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With pAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pAddedOn)

        'The USER who last changed this record 
        pChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With pChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(pChangedBy)

        'Date that this record was last modified 
        pChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With pChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(pChangedOn)

        'Database Concurrency ID
        pConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
        ' Concurrency ID has the same twelve-digit Long bounds as the key.
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' The only property in this schema with an explicit DefaultValue.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = +999999999999
            .AccessModifier = AccessModifiers.PublicReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(pConcurrencyId)


        'Audit Agency Code
        pAuditAgencyCode = New CALNENIX.API.Core.CodePropertyInfo
        ' Code properties set ColumnName but no TypeRef or length. Their allowed values are tied
        ' to the code type passed in Parameters.
        With pAuditAgencyCode
            .Name = "AuditAgencyCode"
            .ColumnName = "AUDIT_AGENCY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            ' The property's type is AppCode, not String, although the column holds the code.
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Audit Agency"
            .Description = "This code property displays the Audit Agency code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            ' The "Type" parameter carries AUDIT_AGENCY. Each of the six code properties passes a
            ' different code type name in the same way.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AUDIT_AGENCY", False))
        End With
        oSchema.Add(pAuditAgencyCode)

        'Member Subscription Product
        pMembershipSubCode = New CALNENIX.API.Core.CodePropertyInfo
        With pMembershipSubCode
            .Name = "MembershipSubCode"
            .ColumnName = "MBR_SUB_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Member Subscription Product"
            .Description = "This code property displays the Membership Sub-code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            ' The code type name MBR_SUB differs from the property name MembershipSubCode; the
            ' parameter value, not the name, selects the codes.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "MBR_SUB", False))
        End With
        oSchema.Add(pMembershipSubCode)

        'Rate Code
        pRateCode = New CALNENIX.API.Core.CodePropertyInfo
        With pRateCode
            .Name = "RateCode"
            .ColumnName = "RATE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Rate Code"
            .Description = "This code property displays the Rate Code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RATE", False))
        End With
        oSchema.Add(pRateCode)

        'Qualification Code
        pQualificationCode = New CALNENIX.API.Core.CodePropertyInfo
        With pQualificationCode
            .Name = "QualificationCode"
            .ColumnName = "QUALIFICATION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Qualification Type"
            .Description = "This code property displays the Qualification code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "QUALIFICATION", False))
        End With
        oSchema.Add(pQualificationCode)

        'How Ordered Code
        pHowOrderedCode = New CALNENIX.API.Core.CodePropertyInfo
        With pHowOrderedCode
            .Name = "HowOrderedCode"
            .ColumnName = "HOW_ORDERED_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "How Ordered"
            .Description = "This code property displays the How Ordered code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "HOW_ORDERED", False))
        End With
        oSchema.Add(pHowOrderedCode)

        'Incentive Code
        pIncentiveCode = New CALNENIX.API.Core.CodePropertyInfo
        With pIncentiveCode
            .Name = "IncentiveCode"
            .ColumnName = "INCENTIVE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Incentive"
            .Description = "This code property displays the Incentive code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "INCENTIVE", False))
        End With
        oSchema.Add(pIncentiveCode)

        'Details
        pDetails = New CALNENIX.API.Core.ListPropertyInfo
        ' The list property links each row to its child detail collection; it has no ColumnName
        ' because it maps to no column of this table.
        With pDetails
            .Name = "Details"
            ' Type and Relationship.TargetCollectionInterface name the same detail collection
            ' interface.
            .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
            ' The only property in this schema with an empty caption.
            .Caption = ""
            .Description = "This list property displays the details."
            .IsValueType = False
            ' The relationship states how child detail rows are found and kept consistent with
            ' this row.
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails)
                .MinOccurs = 0
                .MaxOccurs = 0
                ' Pairs this row's SubAuditNewRenewalId (the key defined first) with the child's
                ' SubAuditNewRenewalId, and is flagged ParentToChild, so the value flows from the
                ' parent to the children. Renaming either property would break the link.
                .Add(New CALNENIX.API.Core.RelationshipPair("SubAuditNewRenewalId", "SubAuditNewRenewalId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
                ' Composition marks the details as parts owned by this row, not as independent
                ' records.
                .RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            End With
            .AccessModifier = AccessModifiers.PublicReadOnly
        End With
        oSchema.Add(pDetails)

        ' Registers the finished schema on the collection; until this line none of the definitions
        ' above are visible through Me.Schemas.
        Me.Schemas.Add(oSchema)


    End Sub

#End Region

End Class
End Namespace
