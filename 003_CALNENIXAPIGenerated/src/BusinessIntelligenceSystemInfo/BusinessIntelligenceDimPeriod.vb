' Maps rows of the BIS_DIM_PERIOD table to period objects that hold a key, year, quarter, month,
' day, month and quarter names, audit fields and a concurrency id. The collection class resolves
' its concrete list and item types from their interfaces in InitializeClass. It builds one schema
' in InitializeSchema that pairs each property name with its column, range and access rule. Item
' properties read and write through Getter and Setter by property name, so those strings must
' match the schema entries' Name values exactly. Fill(PeriodKey) replaces the filter with a single
' key condition before delegating to the parameterless Fill. Both classes expose
' PropertyDescriptors, and the collection's version reaches the item's version by reflection.
Imports System.CodeDom.Compiler
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace BusinessIntelligenceSystemInfo
''' <summary>
''' Typed collection of period objects; every member casts to or from the item interface around the
''' untyped BusinessObjectCollection members.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("A collection of Business Intelligence System Dim Period objects")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class BusinessIntelligenceDimPeriods
Inherits BusinessObjectCollection
Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and unit identifiers straight to the base constructor without
    ''' checking them here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection attached to a parent business object, which the base class
    ''' receives unchanged.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; it restores state
    ''' through the base class only.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets identity and type information that the other members depend on: InitializeSchema reads
    ''' _ListInterface, and item creation relies on _ItemType.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A name supplied through a constructor is kept; the default is used only when the name is
        ' still empty.
        If Name.Length = 0 Then _
            Name = "BusinessIntelligenceDimPeriods"

        CALNENIXNamespace = Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo

        ' The concrete list and item types are looked up from their interfaces at run time, so
        ' whichever type the application registers for each interface is used.
        _ListInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods)
        _ListType = CALNENIX.[Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)
        _ItemType = CALNENIX.[Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' An index outside 0 to Count - 1 returns Nothing instead of raising an error; with three
    ''' items, index 3 or -1 yields Nothing, so callers must check for it.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then _
                Return CType(MyBase.Item(nIndex), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows for one period key, using the filter state shared with the parameterless
    ''' Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal PeriodKey As Long) Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.Fill


        ' Clears earlier conditions first; without the reset, conditions from a previous fill
        ' would stay in the filter alongside the key.
        Filter.Reset()

        ' The key is passed as text under the property name, not the column name; for example, 42
        ' becomes "42".
        Filter.Add("PeriodKey", CStr(PeriodKey))

        ' Runs the base load with the filter just built, so the collection's contents depend on
        ' the filter set up in the two lines above.
        Fill()

    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 after the base Add, which is the new item's position when
    ''' the base appends at the end; with two items before the call it returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod) As Integer Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.Add

        MyBase.Add(Item)

        Return Count - 1

    End Function

    ''' <summary>
    ''' Returns whatever the base AddNew produces, cast to the period interface; the cast fails if
    ''' _ItemType does not implement that interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.AddNew

        Return CType(MyBase.AddNew, CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)

    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and marks it as a new object before the caller
    ''' receives it.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.CreateNew

        Dim mNewChild As IBusinessObject = BaseCreateNew()
        mNewChild.IsNewObjectFlag = True

        Return CType(mNewChild, CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)

    End Function

    ''' <summary>
    ''' Delegates removal to the base class; the typed signature only limits which objects callers
    ''' can pass.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod) Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriods.Remove

        MyBase.Remove(Item)

    End Sub


    ''' <summary>
    ''' Describes each persistent property once, in column order, and registers the result; Getter
    ''' and Setter names on the item class must match these Name values.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim Schema As ISchema = New Schema
        ' The schema is keyed by the list interface's full name, so InitializeClass must run
        ' before this method.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Business Intelligence System Dim Period"
        Schema.TableName = "BIS_DIM_PERIOD"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' PeriodKey is the only entry with KeyPosition 1, making it the key; it is required,
        ' limited to 0 through 999999999999, and uses the ReadSet access modifier.
        Schema.Add(New LongValuePropertyInfo With {
                .Name = "PeriodKey",
                .ColumnName = "PERIOD_KEY",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Period Key",
                .Description = "Period Key",
                .IsValueType = True,
                .IsRequired = True,
                .KeyPosition = 1,
                            .MinValue = CType(0, Long),
                            .MaxValue = CType(999999999999, Long),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "NUMERIC_ID"
                })

        ' Year is stored as Decimal and limited to 0 through 9999, so only values of up to four
        ' digits fit.
        Schema.Add(New DecimalValuePropertyInfo With {
                .Name = "Year",
                .ColumnName = "YEAR",
                 .Type = GetType(Decimal),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Year",
                .Description = "Year",
                .IsValueType = True,
                .IsRequired = True,
                            .MinValue = CType(0, Decimal),
                            .MaxValue = CType(9999, Decimal),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "numeric"
                })

        ' Quarter, Month and Day all allow 0 through 99; the schema enforces only this width, not
        ' calendar limits such as 1 to 12 for months.
        Schema.Add(New DecimalValuePropertyInfo With {
                .Name = "Quarter",
                .ColumnName = "QUARTER",
                 .Type = GetType(Decimal),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Quarter",
                .Description = "Quarter",
                .IsValueType = True,
                .IsRequired = True,
                            .MinValue = CType(0, Decimal),
                            .MaxValue = CType(99, Decimal),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "numeric"
                })

        Schema.Add(New DecimalValuePropertyInfo With {
                .Name = "Month",
                .ColumnName = "MONTH",
                 .Type = GetType(Decimal),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Month",
                .Description = "Month",
                .IsValueType = True,
                .IsRequired = True,
                            .MinValue = CType(0, Decimal),
                            .MaxValue = CType(99, Decimal),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "numeric"
                })

        Schema.Add(New DecimalValuePropertyInfo With {
                .Name = "Day",
                .ColumnName = "DAY",
                 .Type = GetType(Decimal),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Day",
                .Description = "Day",
                .IsValueType = True,
                .IsRequired = True,
                            .MinValue = CType(0, Decimal),
                            .MaxValue = CType(99, Decimal),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "numeric"
                })

        ' The three name columns are required varchar values capped at 8000 characters.
        Schema.Add(New StringValuePropertyInfo With {
                .Name = "MonthShortName",
                .ColumnName = "MONTH_SHORT_NAME",
                 .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Month Short Name",
                .Description = "Month Short Name",
                .IsValueType = True,
                .IsRequired = True,
                            .MaxLength = CInt(8000),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "varchar"
                })

        Schema.Add(New StringValuePropertyInfo With {
                .Name = "MonthFullName",
                .ColumnName = "MONTH_FULL_NAME",
                 .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Month Full Name",
                .Description = "Month Full Name",
                .IsValueType = True,
                .IsRequired = True,
                            .MaxLength = CInt(8000),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "varchar"
                })

        Schema.Add(New StringValuePropertyInfo With {
                .Name = "QuarterName",
                .ColumnName = "QUARTER_NAME",
                 .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Quarter Name",
                .Description = "Quarter Name",
                .IsValueType = True,
                .IsRequired = True,
                            .MaxLength = CInt(8000),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "varchar"
                })

        ' AddedBy and ChangedBy are capped at 20 characters and carry an upper-case capitalization
        ' rule.
        Schema.Add(New StringValuePropertyInfo With {
                .Name = "AddedBy",
                .ColumnName = "ADDOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Added By",
                .Description = "Added By",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "USER_ID"
                })

        ' AddedBy and AddedOn are both marked required, while ChangedBy and ChangedOn further down
        ' are not.
        Schema.Add(New DateValuePropertyInfo With {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Added On",
                .Description = "Added On",
                .IsValueType = True,
                .IsRequired = True,
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "datetime"
                })

        ' Unlike AddedBy, this entry omits IsRequired, so rows that have never been changed can
        ' leave it empty.
        Schema.Add(New StringValuePropertyInfo With {
                .Name = "ChangedBy",
                .ColumnName = "MODOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Changed By",
                .Description = "Changed By",
                .IsValueType = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "USER_ID"
                })

        Schema.Add(New DateValuePropertyInfo With {
                .Name = "ChangedOn",
                .ColumnName = "MODDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Changed On",
                .Description = "Changed On",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "datetime"
                })

        ' ConcurrencyId defaults to 0 and shares PeriodKey's 0 through 999999999999 range.
        Schema.Add(New LongValuePropertyInfo With {
                .Name = "ConcurrencyId",
                .ColumnName = "CONCURRENCY_ID",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.Persistent,
                .Caption = "Concurrency Id",
                .Description = "Concurrency Id",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                            .MinValue = CType(0, Long),
                            .MaxValue = CType(999999999999, Long),
                .AccessModifier = AccessModifiers.ReadSet,
                .TypeRef = "CONCURRENCY_ID"
                })

        ' The schema takes effect only once it is added here; entries added to Schema after this
        ' line would not be registered.
        Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Returns the item type's bindable property list, taken from the resolved item type rather
    ''' than from this collection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim mType As Type = CALNENIX.[Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod))
        ' Static together with FlattenHierarchy also finds a public static PropertyDescriptors
        ' declared on a base type of the resolved item type.
        Dim mInstance As System.Reflection.MethodInfo = mType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

        ' If no such method exists, all properties come from TypeDescriptor, without the Bindable
        ' filter or the fixed order.
        If mInstance Is Nothing Then _
            Return System.ComponentModel.TypeDescriptor.GetProperties(mType)

        ' The method is static, so it is invoked with Nothing as the target and no arguments.
        Return CType(mInstance.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

End Class
'*** BusinessIntelligenceDimPeriods COLLECTION

<System.Serializable()> _
<System.ComponentModel.Description("Business Intelligence System Dim Period")> _
Public Class BusinessIntelligenceDimPeriod
Inherits BusinessObject
Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod


    ''' <summary>
    ''' Each constructor forwards to BusinessObject; the item keeps no state of its own and stores
    ''' every value through Getter and Setter.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Creates an item owned by a collection but not yet backed by a data row.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the item to an existing row, as happens when a collection is filled.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Names the collection type this item belongs in, tying it back to
    ''' BusinessIntelligenceDimPeriods.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(BusinessIntelligenceDimPeriods)
        End Get
    End Property

    ''' <summary>
    ''' Read-only on the item even though the schema marks it ReadSet, so the key cannot be changed
    ''' through this interface.
    ''' </summary>
    Public Overridable ReadOnly Property PeriodKey() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.PeriodKey
        Get
            ' CType turns a Nothing from Getter into 0, so an unset key reads as 0.
            Return CType(Getter("PeriodKey"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Setter receives the property name, which must match the "Year" schema entry; any range
    ''' checking is left to the base class.
    ''' </summary>
    Public Overridable Property Year() As Decimal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.Year
        Get
            Return CType(Getter("Year"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("Year", Value)
        End Set
    End Property

    ''' <summary>
    ''' Quarter, Month and Day follow the same pattern, and a Nothing from Getter reads as 0.
    ''' </summary>
    Public Overridable Property Quarter() As Decimal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.Quarter
        Get
            Return CType(Getter("Quarter"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("Quarter", Value)
        End Set
    End Property

    Public Overridable Property Month() As Decimal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.Month
        Get
            Return CType(Getter("Month"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("Month", Value)
        End Set
    End Property

    Public Overridable Property Day() As Decimal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.Day
        Get
            Return CType(Getter("Day"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("Day", Value)
        End Set
    End Property

    ''' <summary>
    ''' String values pass through unchanged, so a Nothing from Getter stays Nothing.
    ''' </summary>
    Public Overridable Property MonthShortName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.MonthShortName
        Get
            Return CType(Getter("MonthShortName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MonthShortName", Value)
        End Set
    End Property

    Public Overridable Property MonthFullName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.MonthFullName
        Get
            Return CType(Getter("MonthFullName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MonthFullName", Value)
        End Set
    End Property

    Public Overridable Property QuarterName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.QuarterName
        Get
            Return CType(Getter("QuarterName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("QuarterName", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setters on this class, so callers can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' CType turns a Nothing from Getter into Date's default value, 1 January of year 1, at
    ''' midnight.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Exposed read-only; the schema gives it a default of 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property


    ''' <summary>
    ''' Builds the bindable property list in a fixed display order, the order the collection's
    ''' reflection call also returns.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' An upper bound of 12 gives 13 slots, indexes 0 to 12, one per schema property; adding a
        ' property means raising the bound and adding an assignment.
        Dim mProperties(12) As String
        mProperties(0) = "PeriodKey"
        mProperties(1) = "Year"
        mProperties(2) = "Quarter"
        mProperties(3) = "Month"
        mProperties(4) = "Day"
        mProperties(5) = "MonthShortName"
        mProperties(6) = "MonthFullName"
        mProperties(7) = "QuarterName"
        mProperties(8) = "AddedBy"
        mProperties(9) = "AddedOn"
        mProperties(10) = "ChangedBy"
        mProperties(11) = "ChangedOn"
        mProperties(12) = "ConcurrencyId"

        ' Only properties carrying Bindable(True) are requested.
        Dim mAttributes(0) As Attribute
        mAttributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Descriptors come from the application's type cache for the resolved concrete type, which
        ' may be a subclass of this class.
        Dim mDescriptors As System.ComponentModel.PropertyDescriptorCollection = CALNENIX.[Global].App.TypeCache.GetProperties(CALNENIX.[Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)), mAttributes)

        ' PropertyDescriptorCollection.Sort with a name array puts the listed properties first in
        ' that order and sorts any others after them.
        Return mDescriptors.Sort(mProperties)

    End Function

End Class
'*** BusinessIntelligenceDimPeriod OBJECT
End Namespace
