' Holds a typed collection of sales rep subsystem business objects on top of
' BusinessObjectCollection, and describes how each item maps to a database row. InitializeClass
' sets the default name, the namespace tag, and the list and item types, which are resolved from
' their interfaces through [Global].App. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having run first. It builds one schema mapping each property to a column of
' SFA_SALES_REP_SUBSYSTEM, with ranges, defaults, code lookups and a parent link to the sales rep.
' The collection members cast between the item interface and IBusinessObject and hand the actual
' work to the base class.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Enumerations

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Serializable works with the SerializationInfo constructor below, and the Bindable and
    ''' ListBindable attributes expose the collection to component-model data binding.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of Sales Force Automation Sales Rep Subsystem objects")>
    Public Class SalesForceAutomationSalesRepSubsystems
        Inherits BusinessObjectCollection
        Implements ISalesForceAutomationSalesRepSubsystems

        #Region "Constructors"
        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor and sets no state of its
        ''' own.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' collection.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A name given here is kept, because InitializeClass substitutes its default name only
        ''' when Name is empty.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ' BO ReConstructor
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Serialization calls this when it rebuilds an instance, and forwarding the info and
            ' context lets the base class restore its own state.
            MyBase.New(info, context)
        End Sub
        #End Region

        #Region "Schema"
        ''' <summary>
        ''' Initializes the Class for execution
        ''' </summary>
        ''' <remarks>This is where attributes of the Class are initialized.</remarks>
        Protected Overrides Sub InitializeClass()
            ' Keeps any name supplied by a constructor and falls back to the class name only when
            ' the current name has zero length.
            If (Me.Name.Length = 0) Then _
                Me.Name = "SalesForceAutomationSalesRepSubsystems"
            CALNENIXNamespace = NamespaceEnum.SalesForceAutomationInfo
            ' _ListInterface must be set here before InitializeSchema runs, because the schema
            ' takes its name from _ListInterface.FullName.
            _ListInterface = GetType(ISalesForceAutomationSalesRepSubsystems)
            ' The concrete list and item types are looked up from their interfaces at runtime
            ' rather than fixed in code.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ISalesForceAutomationSalesRepSubsystem)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Builds the table mapping as one schema, adds each property in turn, and registers the
        ''' result in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oActiveFlag As BooleanValuePropertyInfo
            Dim oAddedBy As StringValuePropertyInfo
            Dim oAddedOn, oBeginDate As DateValuePropertyInfo
            Dim oChangedBy As StringValuePropertyInfo
            Dim oChangedOn As DateValuePropertyInfo
            Dim oComments As StringValuePropertyInfo
            Dim oCommissionPercent As DecimalValuePropertyInfo
            Dim oCommissionSplitCalcCode As CodePropertyInfo
            Dim oCommissionSplitPercent As DecimalValuePropertyInfo
            Dim oConcurrencyId As LongValuePropertyInfo
            Dim oEarnsCommissionFlag As BooleanValuePropertyInfo
            Dim oEndDate As DateValuePropertyInfo
            ' The schema is keyed by the list interface's full name, so a reference to that
            ' interface finds this mapping.
            Dim oSchema As ISchema = New Schema()
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Sales Force Automation Sales Rep Subsystem"
            oSchema.TableName = "SFA_SALES_REP_SUBSYSTEM"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim oSalesForceAutomationSalesRepId As LongValuePropertyInfo
            ' Only the key property is created at its declaration; all the others are created just
            ' before their With blocks.
            Dim oSalesForceAutomationSalesRepSubsystemId As LongValuePropertyInfo = New LongValuePropertyInfo()
            Dim oSalesRep As ListPropertyInfo
            Dim oSubsystem As CodePropertyInfo

            With oSalesForceAutomationSalesRepSubsystemId
                .Name = "SalesForceAutomationSalesRepSubsystemId"
                .ColumnName = "SFA_SALES_REP_SUBSYSTEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sales Force Automation Sales Rep Subsystem Id"
                .Description = "Sales Force Automation Sales Rep Subsystem Id"
                .IsValueType = True
                ' The id is auto-numbered, required, read-only once the row exists, and the first
                ' key column (KeyPosition 1), with a range of 0 to 999999999999.
                .IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oSalesForceAutomationSalesRepSubsystemId)

            ' This foreign key to the owning sales rep is required and read-only on update, so a
            ' saved row cannot be moved to another rep by changing it; the SalesRep relationship
            ' below matches on this same field.
            oSalesForceAutomationSalesRepId = New LongValuePropertyInfo()
            With oSalesForceAutomationSalesRepId
                .Name = "SalesForceAutomationSalesRepId"
                .ColumnName = "SFA_SALES_REP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sales Force Automation Sales Rep Id"
                .Description = "Sales Force Automation Sales Rep Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oSalesForceAutomationSalesRepId)

            ' ActiveFlag is neither required nor given a default, unlike EarnsCommissionFlag,
            ' which defaults to True.
            oActiveFlag = New BooleanValuePropertyInfo()
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active Flag"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oActiveFlag)

            oBeginDate = New DateValuePropertyInfo()
            With oBeginDate
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when InitializeSchema runs, rather than per row,
                ' and it is stored as a string in the current culture's short date format with the
                ' time of day removed.
                .DefaultValue = [Global].App.ServerDateTime.Date.ToShortDateString()
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oBeginDate)

            ' EndDate is optional and has no default, and nothing in this schema requires it to
            ' fall on or after BeginDate.
            oEndDate = New DateValuePropertyInfo()
            With oEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oEndDate)

            ' The range is 0 to 100 inclusive, so 100 is accepted and 100.01 falls outside it.
            oCommissionPercent = New DecimalValuePropertyInfo()
            With oCommissionPercent
                .Name = "CommissionPercent"
                .ColumnName = "COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Commission Percent"
                .Description = "Commission Percent"
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 100D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            oSchema.Add(oCommissionPercent)

            ' The split percent has the same 0 to 100 range, and nothing here checks how the
            ' splits of several rows add up.
            oCommissionSplitPercent = New DecimalValuePropertyInfo()
            With oCommissionSplitPercent
                .Name = "CommissionSplitPercent"
                .ColumnName = "COMMISSION_SPLIT_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Commission Split Percent"
                .Description = "Commission Split Percent"
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 100D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            oSchema.Add(oCommissionSplitPercent)

            oComments = New StringValuePropertyInfo()
            With oComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                ' Comments may hold at most 2000 characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(oComments)

            ' AddedBy and AddedOn are required audit fields; AddedBy is capped at 20 characters
            ' and uses upper-case capitalization.
            oAddedBy = New StringValuePropertyInfo()
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            ' AddedOn is required but, unlike BeginDate, has no default set in this schema.
            oAddedOn = New DateValuePropertyInfo()
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            ' ChangedBy and ChangedOn are optional, so they can stay empty on a row that has only
            ' been added.
            oChangedBy = New StringValuePropertyInfo()
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            oChangedOn = New DateValuePropertyInfo()
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            ' The concurrency id is required and uses the same 0 to 999999999999 range as the id
            ' columns.
            oConcurrencyId = New LongValuePropertyInfo()
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            ' EarnsCommissionFlag defaults to True, so a new row earns commission unless it is set
            ' otherwise.
            oEarnsCommissionFlag = New BooleanValuePropertyInfo()
            With oEarnsCommissionFlag
                .Name = "EarnsCommissionFlag"
                .ColumnName = "EARNS_SALES_COMMISSION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Earns Commission"
                .Description = "Earns Commission Flag"
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oEarnsCommissionFlag)

            ' The code value comes from AppCode, and its lookup is narrowed by two parameters:
            ' Type COMMISSION_SPLIT_CALC and Subsystem SFA.
            oCommissionSplitCalcCode = New CodePropertyInfo()
            With oCommissionSplitCalcCode
                .Name = "CommissionSplitCalcCode"
                .ColumnName = "COMMISSION_SPLIT_CALC_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Commission Split Calc Code"
                .Description = "Commission Split Calc Code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "COMMISSION_SPLIT_CALC", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCommissionSplitCalcCode)

            ' Subsystem is required and resolves through AppSubsystem, and its lookup is narrowed
            ' by the parameter SALES_COMM_ENABLED_FLAG set to Y.
            oSubsystem = New CodePropertyInfo()
            With oSubsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "Subsystem for which the Sales Rep is assigned"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SALES_COMM_ENABLED_FLAG", "Y", False))
            End With
            oSchema.Add(oSubsystem)

            ' SalesRep has no column of its own; it is a navigation property to at most one sales
            ' rep (MinOccurs 0, MaxOccurs 1), of relationship type Parent.
            oSalesRep = New ListPropertyInfo()
            With oSalesRep
                .Name = "SalesRep"
                .Type = GetType(ISalesForceAutomationSalesRep)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Sales Rep"
                .Description = "Sales Rep information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesReps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The relationship matches SalesForceAutomationSalesRepId on both sides and is
                ' flagged for ParentToChild value propagation.
                .Relationship.Add(New RelationshipPair("SalesForceAutomationSalesRepId", "SalesForceAutomationSalesRepId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oSalesRep)

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Resolves the concrete item type and looks for a public static PropertyDescriptors method
        ''' on it, including ones inherited from base classes through FlattenHierarchy. If one is
        ''' found, it is invoked with no instance and no arguments. If none exists, the descriptors
        ''' come from TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oMethod As MethodInfo
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesRepSubsystem))
            oMethod = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(oType)
            End If
            Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function
        #End Region

        #Region "Collection"

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing; with three items, for
        ''' example, both -1 and 3 return Nothing, while 0 to 2 return items.
        ''' </summary>
        Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ISalesForceAutomationSalesRepSubsystem Implements ISalesForceAutomationSalesRepSubsystems.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), ISalesForceAutomationSalesRepSubsystem)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Resetting the filter first drops any earlier criteria, so the parameterless Fill loads
        ''' by this id alone; the id is passed to the filter as text.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal SalesForceAutomationSalesRepSubsystemId As Long)
            Filter.Reset()
            Filter.Add("SalesForceAutomationSalesRepSubsystemId", CStr(SalesForceAutomationSalesRepSubsystemId))
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 read after the base add; with two items already present,
        ''' it returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As ISalesForceAutomationSalesRepSubsystem) As Integer Implements ISalesForceAutomationSalesRepSubsystems.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' The base creates and adds the object, and this overload only narrows the result to the
        ''' item interface.
        ''' </summary>
        Public Overloads Function AddNew() As ISalesForceAutomationSalesRepSubsystem Implements ISalesForceAutomationSalesRepSubsystems.AddNew
            Return CType(MyBase.AddNew(), ISalesForceAutomationSalesRepSubsystem)
        End Function

        ''' <summary>
        ''' Marks the object as new before returning it. Nothing in this method adds it to this
        ''' collection's items.
        ''' </summary>
        Public Overloads Function CreateNew() As ISalesForceAutomationSalesRepSubsystem Implements ISalesForceAutomationSalesRepSubsystems.CreateNew
            Dim newObject As IBusinessObject = BaseCreateNew()
            newObject.IsNewObjectFlag = True
            CreateNew = CType(newObject, ISalesForceAutomationSalesRepSubsystem)
        End Function

        ''' <summary>
        ''' Casts the item to IBusinessObject and leaves the removal to the base collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As ISalesForceAutomationSalesRepSubsystem) Implements ISalesForceAutomationSalesRepSubsystems.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
        #End Region

    End Class
End Namespace
