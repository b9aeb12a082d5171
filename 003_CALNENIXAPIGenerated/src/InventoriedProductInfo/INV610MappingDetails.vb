' Describes the INV610_MAPPING_DETAIL table to the business object layer as a list of mapping
' detail items. InitializeClass fixes the list name, namespace and the list and item interfaces,
' and resolves each interface to its registered class through App.GetAPITypeForInterface.
' InitializeSchema then builds one Schema named after the list interface and adds it to Schemas.
' Rows are keyed by organization, organization unit, warehouse and sequence number, in that key
' order. Each row also carries a field name code, an optional field length, and audit and
' concurrency columns.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Enumerations

Namespace InventoriedProductInfo

    ''' <summary>
    ''' A collection of INV610 Mapping Detail objects: the fields of a warehouse's upload mapping, in
    ''' sequence, under the master's Details relationship (INV610_MAPPING_DETAIL).
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <ListBindable(True)>
    <Description("A collection of INV610 Mapping Detail objects")>
    Public Class INV610MappingDetails
        Inherits BusinessObjectCollection
        Implements IINV610MappingDetails

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name given to the Name and ParentObject constructor is kept. Only an empty name
            ' falls back to the class name, so a list created under a parent keeps the name it was
            ' given.
            If Me.Name.Length = 0 Then Me.Name = "INV610MappingDetails"
            CALNENIXNamespace = NamespaceEnum.InventoriedProductInfo
            _ListInterface = GetType(IINV610MappingDetails)
            ' The concrete list and item types are not named directly. They are looked up from the
            ' interfaces, so _ListType and _ItemType are whatever classes App maps
            ' IINV610MappingDetails and IINV610MappingDetail to.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IINV610MappingDetail)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema
            With Schema
                ' This reads _ListInterface, which InitializeClass sets. If that field were still
                ' Nothing here, reading FullName would throw a NullReferenceException.
                .Name = _ListInterface.FullName
                .ItemCaption = "INV610 Mapping Detail"
                .TableName = "INV610_MAPPING_DETAIL"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
                ' KeyPosition values 1 to 4 make ORG_ID, ORG_UNIT_ID, WAREHOUSE_ID and
                ' SEQUENCE_NUMBER the record key, and all four are required. Two details for the
                ' same organization, unit and warehouse must therefore differ in SequenceNumber.
                .Add(New StringValuePropertyInfo With {.Name = "OrganizationId", .ColumnName = "ORG_ID", .Type = GetType(String), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Organization Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 8, .AccessModifier = AccessModifiers.Public, .TypeRef = "ORG"})
                .Add(New StringValuePropertyInfo With {.Name = "OrganizationUnitId", .ColumnName = "ORG_UNIT_ID", .Type = GetType(String), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Organization Unit Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 8, .AccessModifier = AccessModifiers.Public, .TypeRef = "ORG"})
                .Add(New StringValuePropertyInfo With {.Name = "WarehouseId", .ColumnName = "WAREHOUSE_ID", .Type = GetType(String), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Warehouse Id", .IsValueType = True, .IsRequired = True, .KeyPosition = 3, .MaxLength = 24, .AccessModifier = AccessModifiers.Public, .TypeRef = "CODE_CODE"})
                ' Sequence numbers are Decimal values from 0 to 99999. 99999 is the highest value
                ' inside MaxValue, and 100000 falls outside it.
                .Add(New DecimalValuePropertyInfo With {.Name = "SequenceNumber", .ColumnName = "SEQUENCE_NUMBER", .Type = GetType(Decimal), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Sequence Number", .IsValueType = True, .IsRequired = True, .KeyPosition = 4, .MinValue = 0, .MaxValue = 99999D, .AccessModifier = AccessModifiers.Public, .TypeRef = "numeric"})
                ' FieldNameCode is a code property over AppCode. The two parameters added next are
                ' flagged False and carry the fixed values FIELD_NAME and INV rather than columns
                ' of the row. The info is added to the schema only after both parameters are in
                ' place.
                Dim FieldNamePI As New CodePropertyInfo With {.Name = "FieldNameCode", .ColumnName = "FIELD_NAME_CODE", .Type = GetType(AppCode), .PropertyType = PropertyTypeEnum.Code, .Caption = "Field Name Code", .IsValueType = True, .IsRequired = True, .AccessModifier = AccessModifiers.Public}
                FieldNamePI.Parameters.Add(New CodeParameter("Type", "FIELD_NAME", False))
                FieldNamePI.Parameters.Add(New CodeParameter("Subsystem", "INV", False))
                .Add(FieldNamePI)
                ' FieldLength is optional, unlike the key columns and FieldNameCode. It shares the
                ' 0 to 99999 range of SequenceNumber.
                .Add(New DecimalValuePropertyInfo With {.Name = "FieldLength", .ColumnName = "FIELD_LENGTH", .Type = GetType(Decimal), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Field Length", .IsValueType = True, .MinValue = 0, .MaxValue = 99999D, .AccessModifier = AccessModifiers.Public, .TypeRef = "numeric"})
                ' The audit columns here set no IsRequired, DefaultValue or Capitalization, only a
                ' 20-character limit on the operator names.
                .Add(New StringValuePropertyInfo With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Added By", .IsValueType = True, .MaxLength = 20, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"})
                .Add(New DateValuePropertyInfo With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Added On", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"})
                .Add(New StringValuePropertyInfo With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Changed By", .IsValueType = True, .MaxLength = 20, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"})
                .Add(New DateValuePropertyInfo With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Changed On", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"})
                ' ConcurrencyId starts its range at 0 here, whereas
                ' NotificationserviceNotifications allows negative values down to twelve nines.
                .Add(New LongValuePropertyInfo With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .PropertyType = PropertyTypeEnum.Normal, .Caption = "Concurrency Id", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = AccessModifiers.Public, .TypeRef = "CONCURRENCY_ID"})
            End With
            Schemas.Add(Schema)
        End Sub

    End Class

End Namespace
