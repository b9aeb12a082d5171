' Defines the collection of moves plan stage items and the schema that maps them to the
' FND_PROSPECT_MOVES_PLAN_STAGE table. InitializeClass sets the collection name and namespace, and
' resolves the list and item types through the application's interface map. InitializeSchema then
' reads _ListInterface to name the schema, so it relies on InitializeClass having run first. The
' typed members wrap the untyped base collection operations and cast their results to the item
' interface. Each schema entry's Name must match the key the item class passes to Getter and
' Setter.
Imports CALNENIX
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
<Serializable()> _
<System.ComponentModel.Description("A collection of Fund Raising Prospect Moves Plan Stage objects")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class FundRaisingProspectMovesPlanStages
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overload scoped by organization and organization unit, passed straight to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Records the list and item interfaces and the concrete types resolved for them.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Keeps any name already set and falls back to the class name only when Name is empty.
        If Name.Length = 0 Then
            Name = "FundRaisingProspectMovesPlanStages"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages)
        ' Concrete types come from the application's interface-to-type map rather than GetType of
        ' these classes, so the types used are whatever that map returns for each interface.
        _ListType = [Global].APP.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)
        _ItemType = [Global].APP.GetAPITypeForInterface(_ItemInterface)


    End Sub
    ''' <summary>
    ''' Typed indexer; an index below 0, or at or past Items.Count, returns Nothing instead of
    ''' raising. For example, with 3 items, index 3 gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the items matching one stage id.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanStageId As Decimal) Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.Fill
        ' Clears earlier filter criteria first so they do not narrow this load.
        Filter.Reset()
        ' The id goes into the filter in its string form.
        Filter.Add("FundRaisingProspectMovesPlanStageId", CStr(FundRaisingProspectMovesPlanStageId))
        ' Delegates to the parameterless Fill, which sees only the single criterion set above.
        Fill()
    End Sub

    Public Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage) As Integer Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.Add
        MyBase.Add(Item)
        ' Returns Count - 1, the last position after the base Add. For example, 4 items after
        ' adding gives index 3.
        Return Count - 1
    End Function

    Public Function AddNew() As API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.AddNew
        ' Casts the base AddNew result to the item interface; unlike CreateNew, it does not set
        ' IsNewObjectFlag here.
        AddNew = CType(MyBase.AddNew(), API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)
    End Function

    Public Function CreateNew() As API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.CreateNew
        ' Builds an item through BaseCreateNew, then marks the returned object as new by setting
        ' IsNewObjectFlag to True.
        CreateNew = CType(BaseCreateNew(), API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)
        CreateNew.IsNewObjectFlag = True
    End Function
    Public Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage) Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStages.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes the table, its columns and their validation limits for this item type, then
    ''' registers the result in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As Core.ISchema

        oSchema = New Core.Schema
        ' Depends on _ListInterface having been set by InitializeClass.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Fund Raising Prospect Moves Plan Stage"
        oSchema.TableName = "FND_PROSPECT_MOVES_PLAN_STAGE"
        ' Marks the backing database object as a table.
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        Dim oPropertyInfo As Core.IPropertyInfo

        '## Custom Code Start - Add Custom Properties Here ##

        '## Custom Code End ##

        oPropertyInfo = New Core.DecimalValuePropertyInfo
        ' Sole key column (KeyPosition 1), flagged auto-numbered with the number generated
        ' upfront; MaxValue 999999999999D allows up to twelve digits, which is why the item
        ' exposes it as Decimal.
        With CType(oPropertyInfo, Core.DecimalValuePropertyInfo)
            .Name = "FundRaisingProspectMovesPlanStageId"
            .ColumnName = "FND_PROSPECT_MOVES_PLAN_STAGE_ID"
            .Type = GetType(System.Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fund Raising Prospect Moves Plan Stage Id"
            .Description = "Fund Raising Prospect Moves Plan Stage Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999D
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' The plan id is a required Long with the same 0 to 999999999999 range.
        oPropertyInfo = New Core.LongValuePropertyInfo
        With CType(oPropertyInfo, Core.LongValuePropertyInfo)
            .Name = "FundRaisingProspectMovesPlanId"
            .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fund Raising Prospect Moves Plan Id"
            .Description = "Fund Raising Prospect Moves Plan Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.DateValuePropertyInfo
        With CType(oPropertyInfo, Core.DateValuePropertyInfo)
            .Name = "MovesStageDate"
            .ColumnName = "MOVES_STAGE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Moves Stage Date"
            .Description = "Moves Stage Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.StringValuePropertyInfo
        With CType(oPropertyInfo, Core.StringValuePropertyInfo)
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Comments are capped at 255 characters.
            .MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.DateValuePropertyInfo
        With CType(oPropertyInfo, Core.DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.StringValuePropertyInfo
        With CType(oPropertyInfo, Core.StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            ' User id fields hold at most 20 characters and carry the UPPER capitalization rule.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UPPER
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' Unlike AddedOn and AddedBy, the change fields are not marked required.
        oPropertyInfo = New Core.DateValuePropertyInfo
        With CType(oPropertyInfo, Core.DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.StringValuePropertyInfo
        With CType(oPropertyInfo, Core.StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UPPER
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.LongValuePropertyInfo
        With CType(oPropertyInfo, Core.LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' The concurrency id range is symmetric, from -999999999999 to 999999999999, unlike
            ' the zero-based id ranges.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oPropertyInfo)

        oPropertyInfo = New Core.StringValuePropertyInfo
        With CType(oPropertyInfo, Core.StringValuePropertyInfo)
            .Name = "SolicitorMasterCustomerId"
            .ColumnName = "SOLICITOR_MAST_CUST_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Solicitor Customer ID"
            .Description = "Solicitor linked to the plan and at the time when a change in stage occurs"
            .IsValueType = True
            ' The length limit is read from the CustomerIDLength runtime parameter each time the
            ' schema is built, so it follows configuration; padding is set to the left with the
            ' '0' character and an empty prefix.
            .MaxLength = CInt([Global].APP.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.UPPER
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PrefixLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(oPropertyInfo)

        ' No MinValue or MaxValue is set for the sub customer id, and it is not marked required.
        oPropertyInfo = New Core.IntegerValuePropertyInfo
        With CType(oPropertyInfo, Core.IntegerValuePropertyInfo)
            .Name = "SolicitorSubCustomerID"
            .ColumnName = "SOLICITOR_SUB_CUST_ID"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "SolicitorSub Customer"
            .Description = "Solicitor Su customer linked to the plan and at the time when a change in stage occurs"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oPropertyInfo)

        ' Code property whose Type is the code class FndMovesPlanTypeStage rather than a
        ' primitive; it is added last here, while the item's PropertyDescriptors sort places it
        ' third.
        oPropertyInfo = New Core.CodePropertyInfo
        With CType(oPropertyInfo, Core.CodePropertyInfo)
            .Name = "MovesStageCode"
            .ColumnName = "MOVES_STAGE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.FndMovesPlanTypeStage)
            .Caption = "Moves Stage"
            .Description = "Moves Stage Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oPropertyInfo)

        ' Registers the completed schema with the collection's Schemas.
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Returns the item property list by finding a public shared PropertyDescriptors method on the
    ''' type resolved for the item interface; FlattenHierarchy lets an inherited shared method be
    ''' found on a derived type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As System.Type = [Global].APP.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage))
        Dim mi As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        ' When no such method exists, falls back to TypeDescriptor.GetProperties, which applies
        ' neither the Bindable filter nor the fixed sort.
        If (mi Is Nothing) Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' Invokes with a Nothing target and no arguments, as suits a shared, parameterless
            ' method.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
