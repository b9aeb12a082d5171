' Holds a typed, bindable list of lock box map detail business objects on top of
' Core.BusinessObjectCollection, and describes how each item maps to the LCK_MAP_DETAIL table.
' InitializeClass resolves the concrete list and item types from their interfaces, and
' InitializeSchema then builds the column schema under the list interface's full name, so it
' relies on InitializeClass having set _ListInterface first. Fill turns five values into filter
' criteria that match the schema's five key columns before loading. The Item, Add, AddNew,
' CreateNew and Remove members cast between the item interface and Core.IBusinessObject, so
' callers work with ILockBoxMapDetail while storage stays in the base collection.
Namespace LockBoxInfo

    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and ListBindable with
    ''' Bindable lets the collection serve as a data-binding list source.
    ''' </summary>
    <Serializable(),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.Description("A collection of LockBoxMapDetail objects."),
    System.ComponentModel.ListBindable(True)>
    Public Class LockBoxMapDetails
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails

#Region "   CONSTRUCTORS "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers through unchanged; any scoping they cause
        ''' happens in the base class.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass replaces Name only when it is empty, so a non-empty name that is set
        ''' before it runs is kept instead of the default "LockBoxMapDetails".
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the runtime calls to rebuild a serialized instance; all
        ''' state restoration is left to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The list and item types are not fixed here: each interface is passed to
        ''' App.GetAPITypeForInterface, and whatever type it returns is what the base collection
        ''' uses for lists and items.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "LockBoxMapDetails"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.LockBoxInfo
            Me._ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapDetails)
            Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapDetail)
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region "   METHODS "

#Region "       Item "

        ''' <summary>
        ''' Shadows the untyped base indexer with an interface-typed one; an index outside the range
        ''' returns Nothing instead of throwing, e.g. with 3 items, indexes -1 and 3 both give
        ''' Nothing while 0 to 2 return items.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxMapDetail)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region "       Fill "

        ''' <summary>
        ''' The parameter order differs from the filter order; the filters are added in key order:
        ''' MapId 1, RecordTypeCode 2, TargetTable 3, FieldName 4 and TargetColumn 5, matching the
        ''' KeyPosition values in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MapId As String, ByVal RecordTypeCode As String, ByVal TargetTable As String, ByVal FieldName As String, ByVal TargetColumn As String) Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.Fill

            ' Clearing first keeps criteria from an earlier Fill on this instance from combining
            ' with the new ones.
            Me.Filter.Reset()
            Me.Filter.Add("MapId", MapId)
            Me.Filter.Add("RecordTypeCode", RecordTypeCode)
            Me.Filter.Add("FieldName", FieldName)
            Me.Filter.Add("TargetTable", TargetTable)
            Me.Filter.Add("TargetColumn", TargetColumn)
            ' Loads through the parameterless base Fill, which reads the filter just built.
            Me.Fill()
        End Sub

#End Region

#Region "       Add "

        ''' <summary>
        ''' The returned index assumes the base Add appends at the end, e.g. a list of 2 items
        ''' returns 2 after the add; an item that is not a Core.IBusinessObject fails the DirectCast
        ''' with InvalidCastException.
        ''' </summary>
        Public Function Add(ByVal Item As API.LockBoxInfo.ILockBoxMapDetail) As Integer Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.Add
            MyBase.Add(DirectCast(Item, Core.IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Lets the base create and add the object, then exposes it through the item interface.
        ''' </summary>
        Public Function AddNew() As API.LockBoxInfo.ILockBoxMapDetail Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.AddNew
            Return DirectCast(MyBase.AddNew, API.LockBoxInfo.ILockBoxMapDetail)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets the new-object flag on the
        ''' result before it is returned.
        ''' </summary>
        Public Function CreateNew() As API.LockBoxInfo.ILockBoxMapDetail Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.CreateNew
            Dim bo As Core.IBusinessObject = MyBase.BaseCreateNew
            bo.IsNewObjectFlag() = True
            Return DirectCast(bo, API.LockBoxInfo.ILockBoxMapDetail)
        End Function

#End Region

#Region "       Remove "

        ''' <summary>
        ''' Any item is cast to Core.IBusinessObject first, so a non-business-object argument throws
        ''' InvalidCastException before the base Remove runs.
        ''' </summary>
        Public Sub Remove(ByVal Item As API.LockBoxInfo.ILockBoxMapDetail) Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetails.Remove
            MyBase.Remove(DirectCast(Item, Core.IBusinessObject))
        End Sub

#End Region

#End Region

#Region "   SCHEMA "

        ''' <summary>
        ''' Builds one schema object for the LCK_MAP_DETAIL table, adds each column description to
        ''' it, and registers it only after the last column has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As Core.ISchema
            oSchema = New Core.Schema
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "LockBox Map Detail"
            oSchema.TableName = "LCK_MAP_DETAIL"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            'Properties

#Region "               Property MapId() As System.String"

            ' MapId is the first key part: required, at most 12 characters, and read-only on
            ' update, so an existing row keeps its key.
            Dim oMapId As New Core.StringValuePropertyInfo
            With oMapId
                .Name = "MapId"
                .ColumnName = "MAP_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Map ID"
                .Description = "Map ID"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                ' This variable points to the same object as the With target; the key position is
                ' assigned through the ValuePropertyInfo type, and the same pattern is repeated
                ' for each key column.
                Dim oKey As Core.ValuePropertyInfo = oMapId

                oKey.KeyPosition = 1

                .MaxLength = 12
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oMapId)

#End Region

#Region "               Property FieldName() As System.String"

            ' FieldName is the fourth key part, limited to 30 characters and read-only on update
            ' like MapId.
            Dim oFieldName As New Core.StringValuePropertyInfo
            With oFieldName
                .Name = "FieldName"
                .ColumnName = "FIELD_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Field Name"
                .Description = "Field Name"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                Dim oKey As Core.ValuePropertyInfo = oFieldName

                oKey.KeyPosition = 4

                .MaxLength = 30
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            oSchema.Add(oFieldName)
#End Region

#Region "               Property StartPosition() As Int32"

            ' Start and end positions are optional integers in the range -9999 to 9999 and share
            ' the FIELD_POSITION type reference; nothing here checks that the start is not after
            ' the end.
            Dim oStartPosition As New Core.IntegerValuePropertyInfo
            With oStartPosition
                .Name = "StartPosition"
                .ColumnName = "START_POSITION"
                .Type = GetType(Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Start Position"
                .Description = "Start Position"
                .IsValueType = True
                .MinValue = -9999
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "FIELD_POSITION"
            End With
            oSchema.Add(oStartPosition)
#End Region

#Region "               Property EndPosition() As Int32"

            Dim oEndPosition As New Core.IntegerValuePropertyInfo
            With oEndPosition
                .Name = "EndPosition"
                .ColumnName = "END_POSITION"
                .Type = GetType(Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "End Position"
                .Description = "End Position"
                .IsValueType = True
                .MinValue = -9999
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "FIELD_POSITION"
            End With
            oSchema.Add(oEndPosition)
#End Region

#Region "               Property AddedBy() As System.String"

            ' Audit column holding the adding user; values are up to 20 characters and held in
            ' upper case.
            Dim oAddedBy As New Core.StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "Added by"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

#End Region

#Region "               Property AddedOn() As Date"

            ' AddedOn is required while ChangedOn is not, so a row that has never been modified
            ' can have no change date.
            Dim oAddedOn As New Core.DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "Added on"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)
#End Region

#Region "               Property ChangedBy() As System.String"

            Dim oChangedBy As New Core.StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "Modified by"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

#End Region

#Region "               Property ChangedOn() As Date"

            Dim oChangedOn As New Core.DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "Modified on"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)
#End Region

#Region "               Property ConcurrencyId() As Int64"

            ' ConcurrencyId starts at 0 and is limited to plus or minus 999999999999, twelve
            ' digits.
            Dim oConcurrencyId As New Core.LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "Concurrency ID"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)
#End Region

#Region "               Property ConstantValue() As String"

            ' The constant value allows up to 8000 characters.
            Dim ConstantValue As New Core.StringValuePropertyInfo
            With ConstantValue
                .Name = "ConstantValue"
                .ColumnName = "CONSTANT_VALUE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Constant Value"
                .Description = "Constant Value"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            oSchema.Add(ConstantValue)
#End Region

#Region "               Property RecordTypeCode() As AppCode"

            ' RecordTypeCode is the second key part; its code values are looked up with the
            ' Subsystem LCK and Type RECORD_TYPE parameters.
            Dim oRecordTypeCode As New Core.CodePropertyInfo
            With oRecordTypeCode
                .Name = "RecordTypeCode"
                .ColumnName = "RECORD_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.AppCode)
                .Caption = "Record Type"
                .Description = "Record Type"
                Dim oKey As Core.ValuePropertyInfo = oRecordTypeCode
                oKey.KeyPosition = 2
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Read

                .Parameters.Add(New Core.CodeParameter("Subsystem", "LCK", False))
                .Parameters.Add(New Core.CodeParameter("Type", "RECORD_TYPE", False))
            End With
            oSchema.Add(oRecordTypeCode)
#End Region

#Region "               Property MapTypeCode() As AppCode"

            ' MapTypeCode is required but is not a key part and is not read-only on update, so it
            ' can change on an existing row.
            Dim oMapTypeCode As New Core.CodePropertyInfo
            With oMapTypeCode
                .Name = "MapTypeCode"
                .ColumnName = "MAP_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.AppCode)
                .Caption = "Map Type"
                .Description = "Map Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("Type", "MAP_TYPE_CODE", False))
            End With
            oSchema.Add(oMapTypeCode)

#End Region

#Region "               Property TargetTable() As MetaViewList"

            ' TargetTable is the third key part, typed as a MetaViewList filtered by the
            ' APPLICATION parameter.
            Dim oTargetTable As New Core.CodePropertyInfo
            With oTargetTable
                .Name = "TargetTable"
                .ColumnName = "TARGET_TABLE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.MetaViewList)
                .Caption = "Target Table"
                .Description = "Target Table List"
                Dim oKey As Core.ValuePropertyInfo = oTargetTable
                oKey.KeyPosition = 3
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("APPLICATION", "LCK001A", False))
            End With
            oSchema.Add(oTargetTable)
#End Region

#Region "               Property TargetColumn() As MetaViewColumnList"

            ' TargetColumn is the fifth and last key part; its VIEW_NAME parameter holds the
            ' TargetTable column name and passes True, while every other code parameter here holds
            ' a literal value and passes False.
            Dim oTargetColumn As New Core.CodePropertyInfo
            With oTargetColumn
                .Name = "TargetColumn"
                .ColumnName = "TARGET_COLUMN"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.MetaViewColumnList)
                .Caption = "Target Column"
                .Description = "Target Column List"
                Dim oKey As Core.ValuePropertyInfo = oTargetColumn
                oKey.KeyPosition = 5
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New Core.CodeParameter("APPLICATION", "LCK001A", False))
                .Parameters.Add(New Core.CodeParameter("VIEW_NAME", "TARGET_TABLE", True))
            End With
            oSchema.Add(oTargetColumn)

#End Region

            ' Registers the finished schema, so every property above has to be added before this
            ' line.
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region "   PROPERTY DESCRIPTORS "

        ''' <summary>
        ''' Shared, so descriptors can be fetched without an instance: the item type is resolved
        ''' from ILockBoxMapDetail, a public static PropertyDescriptors method is searched on it
        ''' including inherited ones, and if none exists the standard TypeDescriptor properties of
        ''' that type are returned.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim TypeObject As Type, mi As Reflection.MethodInfo
            TypeObject = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapDetail))
            mi = TypeObject.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(TypeObject)
            Else
                ' A static method is invoked with no target object and no arguments, and its
                ' result must be a PropertyDescriptorCollection for the DirectCast to succeed.
                Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
