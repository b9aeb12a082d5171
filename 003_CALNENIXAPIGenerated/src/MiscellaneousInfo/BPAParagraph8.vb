' Defines a bindable collection and its item type for rows of the BPA_PARAGRAPH_8 table. The
' collection owns the table schema, and the item exposes each column as a typed property. The
' collection's InitializeClass resolves the concrete list and item types from their interfaces
' through Global.App. InitializeSchema then describes every column with its key position and
' limits, and names the schema after the list interface. Fill loads rows by building a five-field
' filter that matches the five key columns, then calling the base Fill. Item properties read and
' write values through Getter and Setter keyed by the schema property names, and both classes
' publish property descriptors for data binding.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Core.SchemaDefault
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Shared

Namespace MiscellaneousInfo

    ''' <summary>
    ''' Collection side: holds BPAParagraph8 items and supplies the schema used to load and describe
    ''' them, and is marked bindable and list-bindable so it can act as a data-binding source.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of BPA Paragraph 8 objects")> _
    <System.ComponentModel.ListBindable(True)> _
Public Class BPAParagraph8S

    Inherits BusinessObjectCollection
    Implements IBPAParagraph8S

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and org unit; both values go straight to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Used when the collection is deserialized; it hands the stored state to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Interface Implementation - IBusinessObject "

    ''' <summary>
    ''' Sets up names and types before any schema or item work. A blank Name falls back to the class
    ''' name, and the list and item types are looked up from their interfaces in Global.App, so the
    ''' types used come from that registration rather than from this file.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "BPAParagraph8S"
        CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
        ' _ListInterface is also read by InitializeSchema to name the schema, so it must be
        ' assigned before the schema is built.
        _ListInterface = GetType(IBPAParagraph8S)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IBPAParagraph8)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph8 Implements IBPAParagraph8S.Item
        Get
            ' Out-of-range indexes give Nothing instead of an exception: with three items, an
            ' nIndex of 3 or -1 returns Nothing, while 0 to 2 return the item cast to
            ' IBPAParagraph8.
            Return If((nIndex >= 0 And nIndex < Items.Count), CType(MyBase.Item(nIndex), IBPAParagraph8), Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The five arguments map one-to-one, in key order, onto the KeyPosition 1 to 5 columns
    ''' declared in InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                                ByVal OrganizationUnitId As String,
                                ByVal Publication As String,
                                ByVal StatementDate As DateTime,
                                ByVal RowNumber As Decimal)
        ' Clearing first stops conditions left from an earlier Fill from narrowing this load.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("Publication", Publication)
        ' The filter takes strings, so the date and the decimal below are turned into text with
        ' CStr, which formats by the current culture; a RowNumber of 12D becomes "12".
        Filter.Add("StatementDate", CStr(StatementDate))
        Filter.Add("RowNumber", CStr(RowNumber))
        ' Runs the base Fill with the filter just built.
        Fill()
    End Sub

    ''' <summary>
    ''' Adds an existing item and reports Count - 1 as its position, so adding to an empty
    ''' collection returns 0.
    ''' </summary>
    Public Function Add(Item As IBPAParagraph8) As Integer Implements IBPAParagraph8S.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Count - 1
    End Function

    Public Function AddNew() As IBPAParagraph8 Implements IBPAParagraph8S.AddNew
        ' Creation is left to the base AddNew; the result is only cast to the item interface.
        Return DirectCast(MyBase.AddNew, IBPAParagraph8)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets its IsNewObjectFlag itself before handing it
    ''' back.
    ''' </summary>
    Public Function CreateNew() As IBPAParagraph8 Implements IBPAParagraph8S.CreateNew
        Dim item As IBusinessObject = MyBase.BaseCreateNew
        item.IsNewObjectFlag = True
        Return DirectCast(item, IBPAParagraph8)
    End Function

    ''' <summary>
    ''' The cast to IBusinessObject selects the base Remove overload.
    ''' </summary>
    Public Sub Remove(Item As IBPAParagraph8) Implements IBPAParagraph8S.Remove
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region " Interface Implementation - Schema "

    ''' <summary>
    ''' Describes the table behind the items: one schema named after the list interface, then one
    ''' property info per column. Each links a property Name (the same string Getter and Setter use)
    ''' to a column name, a type, a caption and limits, and KeyPosition values 1 to 5 mark the
    ''' composite key.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' Create base schema object
        Dim oSchema As Core.ISchema = New Core.Schema

        ' Initialize schema
        With oSchema
            .Name = _ListInterface.FullName
            .ItemCaption = "BPA Paragraph 8"
            .TableName = "BPA_PARAGRAPH_8"
            .DatabaseObjectType = DatabaseObjectTypeEnum.TABLE
        End With

        Dim oProperty As StringValuePropertyInfo

        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' First of five key parts; OrganizationUnitId, Publication, StatementDate and
            ' RowNumber follow as positions 2 to 5, the same order Fill uses.
            .KeyPosition = 1
            .MaxLength = 8
            ' UPPERCASE is set on the two organization fields and the two user fields; Publication
            ' sets no capitalization rule.
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oProperty)

        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "Publication"
            .ColumnName = "PUBLICATION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Publication"
            .Description = "This value property displays teh publication."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Publication allows up to 24 characters, against 8 for the organization fields.
            .MaxLength = 24
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(oProperty)

        Dim oPropertyDT As CALNENIX.API.Core.DateValuePropertyInfo
        oPropertyDT = New CALNENIX.API.Core.DateValuePropertyInfo
        With oPropertyDT
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Statement Date"
            .Description = "This value property displays the statement date."
            .IsValueType = True
            .IsRequired = True
            ' Date key part; its TypeRef is plain datetime rather than a named domain.
            .KeyPosition = 4
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyDT)

        Dim oPropertyDec As CALNENIX.API.Core.DecimalValuePropertyInfo
        oPropertyDec = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oPropertyDec
            .Name = "RowNumber"
            .ColumnName = "ROW_NO"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Row Number"
            .Description = "This value property displays the row number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            ' The range ends at 9999999999 either side, so 10000000000 falls outside it.
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "numeric"
        End With
        oSchema.Add(oPropertyDec)

        ' Total is a required non-key decimal with the same range as RowNumber.
        oPropertyDec = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oPropertyDec
            .Name = "Total"
            .ColumnName = "TOTAL"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Total"
            .Description = "This value property displays the total."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "numeric"
        End With
        oSchema.Add(oPropertyDec)

        oPropertyDec = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oPropertyDec
            .Name = "Percentage"
            .ColumnName = "PERCENTAGE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Percent"
            .Description = "This value property displays the percentage."
            .IsValueType = True
            .IsRequired = True
            ' The range allows three integer digits and three decimals: 999.999 is the top, so
            ' 1000 lies outside it.
            .MinValue = -999.999D
            .MaxValue = 999.999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "PERCENTAGE"
        End With
        oSchema.Add(oPropertyDec)

        Dim oPropertyLng As CALNENIX.API.Core.LongValuePropertyInfo

        oPropertyLng = New CALNENIX.API.Core.LongValuePropertyInfo
        With oPropertyLng
            .Name = "JobId"
            .ColumnName = "JOB_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Job"
            .Description = "This value property displays the job ID."
            .IsValueType = True
            .IsRequired = True
            ' Twelve nines either side, well within Int64.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oPropertyLng)

        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "HowOrderedDescription"
            .ColumnName = "HOW_ORDERED_DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "How Ordered"
            .Description = "This value property displays the description of how the item was ordered."
            .IsValueType = True
            .IsRequired = True
            ' Longest text field, at 255 characters.
            .MaxLength = 255
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(oProperty)

        ' oPropertyDtn is declared here and used for the AddedOn and ChangedOn date columns below.
        Dim oPropertyDtn As CALNENIX.API.Core.DateValuePropertyInfo

        ' Audit fields start here: ADDOPER and ADDDATE for creation, MODOPER and MODDATE for the
        ' last change, and the item class exposes all four as read-only.
        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oPropertyDtn = New CALNENIX.API.Core.DateValuePropertyInfo
        With oPropertyDtn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyDtn)

        ' Unlike AddedBy and AddedOn, ChangedBy and ChangedOn leave IsRequired unset.
        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers._Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oPropertyDtn = New CALNENIX.API.Core.DateValuePropertyInfo
        With oPropertyDtn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyDtn)

        oPropertyLng = New CALNENIX.API.Core.LongValuePropertyInfo
        With oPropertyLng
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DATA
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' DefaultValue of 0 for the concurrency column, which the item also exposes as
            ' read-only.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers._Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oPropertyLng)

        ' Add schema to schemas collection
        Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Shared so binding code can get descriptors without an instance. It finds the concrete item
    ''' type from the interface, then looks for a public static PropertyDescriptors method on it,
    ''' inherited ones included through FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oItemType As Type = Global.App.GetAPITypeForInterface(GetType(IBPAParagraph8))

        Dim oMethod As Reflection.MethodInfo = oItemType.GetMethod("PropertyDescriptors", _
            Reflection.BindingFlags.Static Or _
            Reflection.BindingFlags.Public Or _
            Reflection.BindingFlags.FlattenHierarchy)

        ' If the item type has no such method, it falls back to TypeDescriptor.GetProperties for
        ' that type.
        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oItemType)
        Else
            ' Invoked with no target and no arguments because the method is static and
            ' parameterless; for BPAParagraph8 this runs the ordered, bindable-only list defined
            ' below.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

    ''' <summary>
    ''' Item side: one row of the table, with each property routed through the base Getter and
    ''' Setter by name.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("BPA Paragraph 8")> _
Public Class BPAParagraph8

    Inherits BusinessObject
    Implements IBPAParagraph8

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Item attached to a collection but not backed by a data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Item attached to a collection and backed by a DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Interface Implementation - IBusinessObject "

    ''' <summary>
    ''' Names the collection type this item belongs to, tying the item back to BPAParagraph8S and
    ''' the schema it builds.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(BPAParagraph8S)
        End Get
    End Property

    ''' <summary>
    ''' Each property passes its own name to Getter and Setter. That string must match a Name in
    ''' InitializeSchema, which is where the column, type and limits are defined.
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements IBPAParagraph8.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements IBPAParagraph8.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


    Public Overridable Property Publication As String Implements IBPAParagraph8.Publication
        Get
            Return Getter("Publication")
        End Get
        Set(Value As String)
            Setter("Publication", Value)
        End Set
    End Property


    Public Overridable Property StatementDate As Date Implements IBPAParagraph8.StatementDate
        Get
            Return Getter("StatementDate")
        End Get
        Set(Value As Date)
            Setter("StatementDate", Value)
        End Set
    End Property


    ''' <summary>
    ''' Decimal, matching the DecimalValuePropertyInfo in the schema rather than an integer type.
    ''' </summary>
    Public Overridable Property RowNumber As Decimal Implements IBPAParagraph8.RowNumber
        Get
            Return Getter("RowNumber")
        End Get
        Set(Value As Decimal)
            Setter("RowNumber", Value)
        End Set
    End Property


    Public Overridable Property Total As Decimal Implements IBPAParagraph8.Total
        Get
            Return Getter("Total")
        End Get
        Set(Value As Decimal)
            Setter("Total", Value)
        End Set
    End Property


    Public Overridable Property Percentage As Decimal Implements IBPAParagraph8.Percentage
        Get
            Return Getter("Percentage")
        End Get
        Set(Value As Decimal)
            Setter("Percentage", Value)
        End Set
    End Property


    ''' <summary>
    ''' Long, backed by the Int64 JOB_ID column.
    ''' </summary>
    Public Overridable Property JobId As Long Implements IBPAParagraph8.JobId
        Get
            Return Getter("JobId")
        End Get
        Set(Value As Long)
            Setter("JobId", Value)
        End Set
    End Property


    Public Overridable Property HowOrderedDescription As String Implements IBPAParagraph8.HowOrderedDescription
        Get
            Return Getter("HowOrderedDescription")
        End Get
        Set(Value As String)
            Setter("HowOrderedDescription", Value)
        End Set
    End Property


    ''' <summary>
    ''' Audit properties have only a getter, so callers cannot set them through this type.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IBPAParagraph8.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property


    Public Overridable ReadOnly Property AddedOn As Date Implements IBPAParagraph8.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property


    Public Overridable ReadOnly Property ChangedBy As String Implements IBPAParagraph8.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property


    Public Overridable ReadOnly Property ChangedOn As Date Implements IBPAParagraph8.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property


    ''' <summary>
    ''' Read-only here, like the audit fields.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IBPAParagraph8.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property


    ''' <summary>
    ''' Shadows the base static method, so calls made on BPAParagraph8 get this ordered list. The
    ''' names fix the display order: the key fields first, then the data fields, then the audit and
    ''' concurrency fields.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 13 gives 14 slots, one per property of the item.
        Dim oSortArray(13) As String
        oSortArray(0) = "OrganizationId"
        oSortArray(1) = "OrganizationUnitId"
        oSortArray(2) = "Publication"
        oSortArray(3) = "StatementDate"
        oSortArray(4) = "RowNumber"
        oSortArray(5) = "Total"
        oSortArray(6) = "Percentage"
        oSortArray(7) = "JobId"
        oSortArray(8) = "HowOrderedDescription"
        oSortArray(9) = "AddedBy"
        oSortArray(10) = "AddedOn"
        oSortArray(11) = "ChangedBy"
        oSortArray(12) = "ChangedOn"
        oSortArray(13) = "ConcurrencyId"
        ' Only properties marked Bindable(True) are returned.
        Dim oAttributes(0) As System.Attribute
        oAttributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Descriptors come from Global.App.TypeCache for the type registered for IBPAParagraph8,
        ' not from this class directly.
        Dim descriptors As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IBPAParagraph8)), oAttributes)
        ' Sorting with a name array puts those names first, in the array's order, so
        ' OrganizationId comes first and ConcurrencyId last among the listed ones.
        Return descriptors.Sort(oSortArray)
    End Function

#End Region

End Class

End Namespace
