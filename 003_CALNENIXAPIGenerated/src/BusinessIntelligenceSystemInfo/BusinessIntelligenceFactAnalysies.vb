' Defines the bindable, serializable collection of fact analysis items, which maps a five-part
' composite key plus a Value column onto the BIS_FACT_ANALYSIS table. InitializeClass records the
' list and item interfaces and resolves their concrete API types through [Global].App.
' InitializeSchema then builds the column schema, reading the list interface that was recorded
' earlier. Fill adds the five key values as filter criteria and then calls the parameterless Fill.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap base collection calls and cast to
' or from the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo

    '''<summary>
    ''' A collection of Business Intelligence System Fact Analysis objects
    '''</summary>
    <Serializable(), _
       System.ComponentModel.Description("A collection of Business Intelligence System Fact Analysis objects"), _
       System.ComponentModel.ListBindable(True), _
       System.ComponentModel.Bindable(True)> _
    Public Class BusinessIntelligenceFactAnalysies
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements IBusinessIntelligenceFactAnalysies

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hands OrgId and OrgUnitId unchanged to the base constructor; this class keeps no copy of
        ''' them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A non-empty Name given here is kept, because InitializeClass fills in a default only
        ''' when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the constructor that serialization uses for a Serializable type; all restored
        ''' state is taken by the base class from info and context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Shared Business Methods"

        ''' <summary>
        ''' Sets the identity and type information that other members depend on. InitializeSchema
        ''' reads _ListInterface.FullName, so this must have run first, or that read would fail on
        ''' an unset type.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty Name is replaced; for example, "" becomes
            ' "BusinessIntelligenceFactAnalysies", while any other name is left as it is.
            If Name.Length = 0 Then
                Me.Name = "BusinessIntelligenceFactAnalysies"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.businessintelligencesysteminfo

            _ListInterface = GetType(IBusinessIntelligenceFactAnalysies)
            ' Interfaces are mapped to concrete API types at run time through [Global].App, so the
            ' list and item types are whatever that mapping returns, not types fixed here.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IBusinessIntelligenceFactAnalysis)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' The typed indexer checks the index against Items.Count and returns Nothing rather than
        ''' throwing. With three items, indexes 0 to 2 return items and -1 or 3 return Nothing, so
        ''' callers must test the result for Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IBusinessIntelligenceFactAnalysis Implements IBusinessIntelligenceFactAnalysies.Item
            Get
                ' And does not short-circuit, so both comparisons are always evaluated; neither
                ' has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IBusinessIntelligenceFactAnalysis)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows that match one exact composite key; the parameters follow the KeyPosition
        ''' order 1 to 5 defined in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CategoryKey As String, ByVal PeriodKey As String, ByVal ProductKey As String, ByVal StateKey As String, ByVal SubsystemKey As String) Implements IBusinessIntelligenceFactAnalysies.Fill
            ' Reset comes before the five Add calls. The criteria are keyed by the schema property
            ' Names, such as CategoryKey, not by column names such as CATEGORY_KEY.
            Filter.Reset()
            Filter.Add("CategoryKey", CategoryKey)
            Filter.Add("PeriodKey", PeriodKey)
            Filter.Add("ProductKey", ProductKey)
            Filter.Add("StateKey", StateKey)
            Filter.Add("SubsystemKey", SubsystemKey)
            ' Me.Fill resolves to the parameterless overload, which runs after the filter above
            ' has been built.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns Count minus one after the base Add, which is the new item's index when the base
        ''' appends at the end; adding to an empty collection returns 0.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IBusinessIntelligenceFactAnalysis) As Integer Implements IBusinessIntelligenceFactAnalysies.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As IBusinessIntelligenceFactAnalysis Implements IBusinessIntelligenceFactAnalysies.AddNew
            Return CType(MyBase.AddNew(), IBusinessIntelligenceFactAnalysis)
        End Function

        ''' <summary>
        ''' Gets an item from BaseCreateNew, sets IsNewObjectFlag to True and casts it to the item
        ''' interface; unlike Add, this method makes no Add call itself.
        ''' </summary>
        Public Function CreateNew() As IBusinessIntelligenceFactAnalysis Implements IBusinessIntelligenceFactAnalysies.CreateNew
            Dim MyItem As IBusinessObject = BaseCreateNew()
            MyItem.IsNewObjectFlag = True
            Return CType(MyItem, IBusinessIntelligenceFactAnalysis)
        End Function

        Public Overloads Sub Remove(ByVal Item As IBusinessIntelligenceFactAnalysis) Implements IBusinessIntelligenceFactAnalysies.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Private Business Methods"

        ''' <summary>
        ''' Builds one schema for BIS_FACT_ANALYSIS and registers it in Schemas. The schema's Name
        ''' comes from _ListInterface, so InitializeClass has to have run before this.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim MySchema As ISchema = New Schema
            MySchema.Name = _ListInterface.FullName
            MySchema.ItemCaption = "Business Intelligence System Fact Analysis"
            MySchema.TableName = "BIS_FACT_ANALYSIS"
            MySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' One variable is reused, but each block below assigns a fresh StringValuePropertyInfo
            ' first, so every schema entry is a separate object.
            Dim PropertyDef As CALNENIX.API.Core.StringValuePropertyInfo

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                .Name = "CategoryKey"
                .ColumnName = "CATEGORY_KEY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "Category Key"
                .Description = "Category Key"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition values 1 to 5 on the five key columns define the composite key in
                ' that order, the same order as Fill's parameters.
                .KeyPosition = 1
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                .Name = "PeriodKey"
                .ColumnName = "PERIOD_KEY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "Period Key"
                .Description = "Period Key"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                .Name = "ProductKey"
                .ColumnName = "PRODUCT_KEY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "Product Key"
                .Description = "Product Key"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                .Name = "StateKey"
                .ColumnName = "STATE_KEY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "State Key"
                .Description = "State Key"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                .Name = "SubsystemKey"
                .ColumnName = "SUBSYSTEM_KEY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "Subsystem Key"
                .Description = "Subsystem Key"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            '___________________________________________________________________________
            '  Property Define
            '___________________________________________________________________________
            PropertyDef = New CALNENIX.API.Core.StringValuePropertyInfo
            With PropertyDef
                ' Value is the only column without a KeyPosition, so it is not part of the key;
                ' the item class exposes it with both a getter and a setter.
                .Name = "Value"
                .ColumnName = "VALUE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Field
                .Caption = "Value"
                .Description = "Value"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With
            MySchema.Add(PropertyDef)

            ' The schema is registered only once all six property definitions have been added to
            ' it.
            Schemas.Add(MySchema)

        End Sub

        ''' <summary>
        ''' Resolves the concrete item type and looks for a public static PropertyDescriptors method
        ''' on it; FlattenHierarchy also finds one inherited from a base type. If no such method
        ''' exists, it falls back to TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mi As System.Reflection.MethodInfo
            Dim t As System.Type = [Global].App.GetAPITypeForInterface(GetType(IBusinessIntelligenceFactAnalysis))
            mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The invoke target is Nothing because the method found is static, and it takes no
                ' arguments.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
