' Builds the schema that maps CustomerProductRelationshipsViewList items onto the
' CUS_PRODUCT_RELATIONSHIPS_VW database view. InitializeSchema creates one Schema and adds 13
' property descriptions, each with its column, type, caption, length or range, and a ReadOnly
' access modifier. Four of them carry key positions: MasterCustomerId 1, SubCustomerId 2,
' ProductId 3 and CusrelationCode 4. These are the same four fields the list's Fill overload
' filters on. The three code properties add Type and Subsystem parameters, and the finished schema
' is then added to the collection's Schemas.
Imports CALNENIX.API
Namespace CustomerInfo

    Partial Public Class CustomerProductRelationshipsViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection

        ''' <summary>Initializes the schema</summary>

        Protected Overrides Sub InitializeSchema()
            ' Each property block follows the same order: create the typed info object, set its
            ' fields in a With block, then add it to oSchema. Leaving out the Add call means the
            ' property is never part of the schema.
            Dim oSchema As Core.ISchema
            ' ==== Schema
            oSchema = New Core.Schema
            ' The schema name comes from _ListInterface, which InitializeClass in the other part
            ' of this class assigns. If that field were still Nothing here, reading FullName would
            ' throw a NullReferenceException.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Customer Product Relationships View"

            ' The table name and the View object type together point the schema at the database
            ' view CUS_PRODUCT_RELATIONSHIPS_VW rather than at a table.
            oSchema.TableName = "CUS_PRODUCT_RELATIONSHIPS_VW"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View
            ' ==== PropertyInfo
            ' Property Name ProductId
            Dim ProductIdPropertyInfo As New Core.LongValuePropertyInfo
            With ProductIdPropertyInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' ProductId is third in the key after MasterCustomerId at 1 and SubCustomerId at
                ' 2, with CusrelationCode at 4 completing the four-part key.
                .KeyPosition = 3
                ' The bounds are twelve nines either way, so values from -999999999999 through
                ' 999999999999 are inside the declared range, and 1000000000000 falls outside it.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"


            End With

            oSchema.Add(ProductIdPropertyInfo)


            ' Property Name ParentProduct
            Dim ParentProductPropertyInfo As New Core.StringValuePropertyInfo
            With ParentProductPropertyInfo
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .IsRequired = True
                ' ParentProduct and ProductCode both use TypeRef PRODUCT_CODE with a MaxLength of
                ' 24, so the two must change together if the product code width changes.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"


            End With

            oSchema.Add(ParentProductPropertyInfo)


            ' Property Name ShortName
            Dim ShortNamePropertyInfo As New Core.StringValuePropertyInfo
            With ShortNamePropertyInfo
                .Name = "ShortName"
                .ColumnName = "SHORT_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Product Name"
                .Description = "This value property displays the product name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"


            End With

            oSchema.Add(ShortNamePropertyInfo)


            ' Property Name Subsystem
            Dim SubsystemPropertyInfo As New Core.StringValuePropertyInfo
            With SubsystemPropertyInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True
                ' Subsystem allows only 4 characters and carries the Upper capitalization rule, as
                ' do MasterCustomerId and the two organization fields.
                .MaxLength = 4
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUBSYSTEM_CODE"


            End With

            oSchema.Add(SubsystemPropertyInfo)


            ' Property Name ProductCode
            Dim ProductCodePropertyInfo As New Core.StringValuePropertyInfo
            With ProductCodePropertyInfo
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"


            End With

            oSchema.Add(ProductCodePropertyInfo)


            ' Property Name MasterCustomerId
            Dim MasterCustomerIdPropertyInfo As New Core.StringValuePropertyInfo
            With MasterCustomerIdPropertyInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' MaxLength here is read from the application runtime parameters each time the
                ' schema is built, not fixed in this file, so the customer ID width follows that
                ' configuration.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                ' The padding settings are left direction, character "0" and an empty prefix, in
                ' the same block as the runtime length.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"


            End With

            oSchema.Add(MasterCustomerIdPropertyInfo)


            ' Property Name SubCustomerId
            Dim SubCustomerIdPropertyInfo As New Core.IntegerValuePropertyInfo
            With SubCustomerIdPropertyInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                ' SubCustomerId is the second key part, and its range of -999 to 999 keeps it to
                ' three digits plus sign.
                .KeyPosition = 2
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"


            End With

            oSchema.Add(SubCustomerIdPropertyInfo)


            ' Property Name Evaluation
            Dim EvaluationPropertyInfo As New Core.StringValuePropertyInfo
            With EvaluationPropertyInfo
                .Name = "Evaluation"
                .ColumnName = "EVALUATION"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Evaluation"
                .Description = "This value property displays the evaluation property."
                .IsValueType = True
                ' Evaluation is the only string property without IsRequired, and its MaxLength of
                ' 8000 with TypeRef varchar sets it apart from the domain-typed strings.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"


            End With

            oSchema.Add(EvaluationPropertyInfo)


            ' Property Name OrganizationId
            Dim OrganizationIdPropertyInfo As New Core.StringValuePropertyInfo
            With OrganizationIdPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' OrganizationId and OrganizationUnitId share TypeRef ORG, a length of 8 and
                ' uppercase capitalization, and both are required.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"


            End With

            oSchema.Add(OrganizationIdPropertyInfo)


            ' Property Name OrganizationUnitId
            Dim OrganizationUnitIdPropertyInfo As New Core.StringValuePropertyInfo
            With OrganizationUnitIdPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalValue
                .Caption = "Org Unit"
                .Description = "This value property displays the oranization unit."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"


            End With

            oSchema.Add(OrganizationUnitIdPropertyInfo)


            ' Property Name CusrelationCode
            Dim CusrelationCodeCodeInfo As New Core.CodePropertyInfo
            With CusrelationCodeCodeInfo
                .Name = "CusrelationCode"
                .ColumnName = "CUSRELATION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.AppCode
                .Type = GetType(Core.AppCode)
                .Caption = "Customer Relationship"
                .Description = "This code property displays the Customer Relationship code."
                ' CusrelationCode is the only code property with a key position. It is fourth,
                ' after the three identifier fields.
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                ' The Type and Subsystem parameters decide which code set the value belongs to.
                ' This property uses subsystem INV, while RelationStatusCode and GradeCode use
                ' MTG.
                .Parameters.Add(New Core.CodeParameter("Type", "CUSRELATION", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "INV", False))


            End With

            oSchema.Add(CusrelationCodeCodeInfo)


            ' Property Name RelationStatusCode
            Dim RelationStatusCodeCodeInfo As New Core.CodePropertyInfo
            With RelationStatusCodeCodeInfo
                .Name = "RelationStatusCode"
                .ColumnName = "RELATION_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.AppCode
                .Type = GetType(Core.AppCode)
                .Caption = "Relation Status"
                .Description = "This code property displays the Relationhsip Status code."
                ' RelationStatusCode is required but is not part of the key, so it does not take
                ' part in identifying a row.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New Core.CodeParameter("Type", "RELATION_STATUS", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "MTG", False))


            End With

            oSchema.Add(RelationStatusCodeCodeInfo)


            ' Property Name GradeCode
            Dim GradeCodeCodeInfo As New Core.CodePropertyInfo
            With GradeCodeCodeInfo
                .Name = "GradeCode"
                .ColumnName = "GRADE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.AppCode
                .Type = GetType(Core.AppCode)
                .Caption = "Grade"
                .Description = "This code property displays the Grade code."
                ' GradeCode has no IsRequired setting, so Evaluation and GradeCode are the only
                ' two of the 13 properties left optional.
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New Core.CodeParameter("Type", "GRADE", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "MTG", False))


            End With

            ' The schema is added to Schemas only after all 13 properties, so any new property
            ' block must be added before that final registration.
            oSchema.Add(GradeCodeCodeInfo)


            ' Add the schema to the schema collection
            Schemas.Add(oSchema)

        End Sub




    End Class


End Namespace
