' Defines a serializable, data-bindable collection of read-only rows from the database view
' LCK_HOLDING_MASTER_INFO_VW, typed as lock box holding master info view items. Setup runs through
' two overrides of base hooks. InitializeClass names the list and resolves the concrete list and
' item types from their interfaces. InitializeSchema then reads the list interface stored there
' and describes every column, its limits and key position, plus four linked lists matched on key
' fields. Callers load rows with the Fill overload, which puts organization, unit, batch and file
' criteria into the inherited Filter and calls the base Fill, while the typed members cast between
' IBusinessObject and the item interface.
#Region "Imports statements"

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces

#End Region

Namespace LockBoxInfo

    ''' <summary>
    ''' The class is marked Serializable and list-bindable, so it can be stored and bound as a list.
    ''' It implements ILockBoxHoldingMasterInfoViewList by forwarding to BusinessObjectCollection
    ''' and casting the results to the view item interface.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Lock Box Holding Master Info View objects")>
    <System.ComponentModel.ListBindable(True)>
    Public Class LockBoxHoldingMasterInfoViewList : Inherits CALNENIX.API.Core.BusinessObjectCollection : Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList


#Region "Constructors"

        ''' <summary>
        ''' Builds an empty list with no organization context and relies on the base class defaults
        ''' for everything else. Filtering or loading comes later through Fill.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Instantiates this LockBoxHoldingMasterInfoViewList object of specified Organization Id and Organization Unit Id
        ''' </summary>
        ''' <param name="OrgId">Specified Organization Id</param>
        ''' <param name="OrgUnitId">Specified Organization Unit Id</param>
        ''' <remarks></remarks>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Hands the organization and unit ids straight to the base constructor and does
            ' nothing else. Fill still needs both ids passed again, because it places its own
            ' criteria in Filter.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Instantiates this LockBoxHoldingMasterInfoViewList object of specified Parent Business Object and Name
        ''' </summary>
        ''' <param name="Name">Name of this LockBoxHoldingMasterInfoViewList Object</param>
        ''' <param name="ParentObject">Parent Business Object of this LockBoxHoldingMasterInfoViewList Object</param>
        ''' <remarks></remarks>
        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' Attaches the list to a parent business object under the given name. InitializeClass
            ' keeps a non-empty Name, so the name given here survives in place of the default list
            ' name.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Instantiates this LockBoxHoldingMasterInfoViewList object of specified Serialization information and Streaming context
        ''' </summary>
        ''' <param name="info">Specified Serialization information</param>
        ''' <param name="context">Specified Streaming context</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Serialization constructor that passes the stored state to the base class. The
            ' runtime uses this signature to rebuild a list that the base serialized into
            ' SerializationInfo.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass "


        ''' <summary>
        ''' This method sets various class properties, such as the name, namespace, list type and item type.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()

            ' Sets the default name only when Name is empty, so a name already set, for example by
            ' the Name/ParentObject constructor, is not overwritten.
            If Name.Length = 0 Then Name = "LockBoxHoldingMasterInfoViewList"

            'Set the Namespace..
            CALNENIXNamespace = NamespaceEnum.LockBoxInfo

            ' _ListInterface must be set before InitializeSchema runs, because that method uses
            ' its FullName as the schema name.
            _ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList)
            ' Resolves the concrete list type registered for the list interface through App,
            ' instead of naming the class directly. Interface and implementation stay linked only
            ' through that lookup.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
            ' The resolved item type is the one the base collection can work with when it creates
            ' items. AddNew and CreateNew then cast those items to ILockBoxHoldingMasterInfoView,
            ' and the cast only succeeds if the created object implements that interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Properties "
        ''' <summary>
        ''' Gets the Lock Box Holding Master Info View object from collection by passing the specified index value.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView
            Get
                ' Bounds check that makes out-of-range reads return Nothing instead of throwing.
                ' With three items, indexes 0 to 2 return an item, while -1 or 3 fall through to
                ' Nothing. `And` evaluates both comparisons, which is harmless here since neither
                ' has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
                End If
                ' Callers must test the result for Nothing, because an invalid index gives no
                ' exception.
                Return Nothing
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Fills LockBoxHoldingMasterInfoViewList collection with data.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, FileId As Long, Batch As String)
            ' Resets the inherited Filter before adding this call's four criteria, so conditions
            ' left from an earlier Fill on the same list are not meant to combine with these.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Batch", Batch)
            ' The filter takes string values, so the Long file id is converted. For example,
            ' FileId 42 becomes "42". OrganizationId, OrganizationUnitId, FileId and Batch are the
            ' same four fields the schema marks with key positions 1 to 4.
            Filter.Add("FileId", CStr(FileId))

            ' Calls the parameterless base Fill, which runs with the criteria just placed in
            ' Filter. This overload only prepares the filter and does no loading of its own.
            Fill()

        End Sub

        ''' <summary>
        '''  Adds an item into the collection at the end.
        ''' </summary>
        ''' <param name="Item">The item to be added into the collection.</param>     
        ''' <example>
        ''' This sample shows how to call the <see cref= "Add" qualify="true" /> method to add an item to the collection
        '''  <code lang="VB">
        ''' Dim objLockBoxHoldingMasterInfoViewList As ILockBoxHoldingMasterInfoViewList = New LockBoxHoldingMasterInfoViewList
        ''' objLockBoxHoldingMasterInfoViewList.Add(ByVal Item As ILockBoxHoldingMasterInfoView)
        ''' </code>
        ''' </example>
        Public Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView) As Integer Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList.Add
            ' DirectCast to IBusinessObject fails with InvalidCastException if the item's runtime
            ' object does not implement that interface. A Nothing item passes through the cast
            ' unchanged to the base Add.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' Returns Count - 1 as the new item's index, which matches only if the base Add
            ' appends at the end. For example, a list holding 2 items reports Count 3 after the
            ' add, so this returns 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Add a new <see cref="ILockBoxHoldingMasterInfoView" qualify="true" />  object to this Lock Box Holding Master Info View list collection
        ''' </summary>
        ''' <returns><c>ILockBoxHoldingMasterInfoView</c> object.</returns>
        ''' <remarks></remarks>
        Public Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList.AddNew
            ' Delegates creation and adding to the base AddNew and casts the result to the view
            ' interface. If the base returns an object not implementing
            ' ILockBoxHoldingMasterInfoView, DirectCast throws.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
        End Function

        ''' <summary>
        ''' Creates a new <see cref="ILockBoxHoldingMasterInfoView" qualify="true" /> object with in the Lock Box Holding Master Info View list collection
        ''' </summary>
        ''' <returns><c>ILockBoxHoldingMasterInfoView</c> object.</returns>
        ''' <remarks></remarks>
        Public Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList.CreateNew
            ' Unlike AddNew, this method itself never calls Add. It only obtains an object from
            ' BaseCreateNew and marks it.
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Sets the new-object flag explicitly on the created object before it is returned to
            ' the caller.
            obj.IsNewObjectFlag = True

            ' The cast requires the object from BaseCreateNew to implement
            ' ILockBoxHoldingMasterInfoView. Otherwise DirectCast throws instead of returning
            ' Nothing.
            Return DirectCast(obj, CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
        End Function

        ''' <summary>
        '''  Removes an item from the collection.
        ''' </summary>
        ''' <param name="Item">The item to be removed from the collection.</param>
        ''' <example>
        ''' This sample shows how to call the <see cref= "Remove" qualify="true" /> method to remove an item from the collection
        '''  <code lang="VB">
        ''' Dim objLockBoxHoldingMasterInfoViewList As ILockBoxHoldingMasterInfoViewList = New LockBoxHoldingMasterInfoViewList
        ''' objLockBoxHoldingMasterInfoViewList.Remove(ByVal Item As ILockBoxHoldingMasterInfoView)
        ''' </code>
        ''' </example>
        Public Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView) Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList.Remove
            ' Casts back to IBusinessObject so the base Remove can be used. The same casting rule
            ' as in Add applies to the item passed in.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub


#End Region

#Region " Base Schema "

        ''' <summary>
        ''' This method initializes all the property information 
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()

            ' A fresh Schema is built on each call and registered only at the end of this method,
            ' after all property infos have been added.
            Dim objSchema As ISchema = New Schema
            ' Reads _ListInterface, so InitializeClass must already have run. If it has not,
            ' FullName would be read through Nothing.
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Lock Box Holding Master Info View"
            ' Every column property below maps its Name to a ColumnName of this view.
            objSchema.TableName = "LCK_HOLDING_MASTER_INFO_VW"
            ' Marked as a view, and every property in this schema uses AccessModifiers.Read, which
            ' matches a list that is read rather than written.
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region "Property Initialization"

#Region " Add Property Info "

            ' Each property follows the same pattern. A typed PropertyInfo is created, filled
            ' inside a With block and added to objSchema. The order of these Add calls is the
            ' order the properties are listed in the schema.
            Dim objPropInfStatus As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfStatus
                .Name = "Status"
                .ColumnName = "Status"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Status"
                .Description = "Status"
                .IsValueType = True
                ' Status allows up to 8000 characters, far more than the 8- to 200-character
                ' limits on the other string columns.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            objSchema.Add(objPropInfStatus)

            ' Each of the four count properties (error, posted, unposted, validated) is a Long of
            ' TypeRef numeric, bounded from 0 to 9999999999 and offered for advanced search.
            Dim objPropInfErrorCount As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfErrorCount
                .Name = "ErrorCount"
                .ColumnName = "Error_Count"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Error Count"
                .Description = "Error Count"
                .IsValueType = True
                .MinValue = 0
                ' The count range starts at 0, so negative counts fall outside it, unlike FileId
                ' and ConcurrencyId, whose ranges extend into negative values.
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfErrorCount)

            ' Each amount property uses TypeRef AMOUNT with a symmetric range from
            ' -9999999999999.99 to 9999999999999.99, so negative amounts fall within range. None
            ' of the amount properties is marked for advanced search.
            Dim objPropInfErrorAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfErrorAmount
                .Name = "ErrorAmount"
                .ColumnName = "Error_Amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Error Amount"
                .Description = "Error Amount"
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfErrorAmount)

            Dim objPropInfPostedCount As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfPostedCount
                .Name = "PostedCount"
                .ColumnName = "Posted_Count"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Posted Count"
                .Description = "Posted Count"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfPostedCount)

            Dim objPropInfPostedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfPostedAmount
                .Name = "PostedAmount"
                .ColumnName = "Posted_Amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Posted Amount"
                .Description = "Posted Amount"
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfPostedAmount)

            Dim objPropInfUnpostedCount As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfUnpostedCount
                .Name = "UnpostedCount"
                .ColumnName = "UnPosted_Count"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Unposted Count"
                .Description = "Unposted Count"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfUnpostedCount)


            Dim objPropInfUnPostedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfUnPostedAmount
                .Name = "UnpostedAmount"
                .ColumnName = "UnPosted_Amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Unposted Amount"
                .Description = "Unposted Amount"
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfUnPostedAmount)

            Dim objPropInfValidatedCount As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfValidatedCount
                .Name = "ValidatedCount"
                .ColumnName = "Validated_Count"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Validated Count"
                .Description = "Validated Count"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfValidatedCount)


            Dim objPropInfValidatedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfValidatedAmount
                .Name = "ValidatedAmount"
                .ColumnName = "Validated_Amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Validated Amount"
                .Description = "Validated Amount"
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfValidatedAmount)


            ' OrganizationId and OrganizationUnitId are required, uppercased, limited to 8
            ' characters and typed ORG. Their key positions, 1 and 2, make them the leading keys.
            Dim objPropInfOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Key positions across this schema are OrganizationId 1, OrganizationUnitId 2,
                ' FileId 3 and Batch 4. Declaration order differs: Batch is added before FileId
                ' but has the higher key position.
                .KeyPosition = 1
                .MaxLength = 8
                ' Uppercase capitalization applies to OrganizationId, OrganizationUnitId, Batch,
                ' AddedBy and ChangedBy. No other string property sets it.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            objSchema.Add(objPropInfOrganizationId)

            Dim objPropInfOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
            End With
            objSchema.Add(objPropInfOrganizationUnitId)


            ' Batch is a required key string of up to 10 characters. Fill filters on it, and it is
            ' also a join field in three of the four list relationships below.
            Dim objPropInfBatch As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfBatch
                .Name = "Batch"
                .ColumnName = "BATCH"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Batch"
                .Description = "Batch"
                .IsValueType = True
                .IsRequired = True
                ' Key position 4 although Batch is declared before FileId. The schema therefore
                ' orders keys by KeyPosition rather than by the order they are added.
                .KeyPosition = 4
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "BATCH_ID"
            End With
            objSchema.Add(objPropInfBatch)

            ' FileId is a required Long key. The Fill overload filters on it, and the Details and
            ' LckHoldingMasterInfo relationships join on it.
            Dim objPropInfFileId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfFileId
                .Name = "FileId"
                .ColumnName = "FILE_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "File ID"
                .Description = "File Id"
                .IsValueType = True
                .IsRequired = True
                ' Key position 3 places FileId between the organization keys and Batch.
                .KeyPosition = 3
                ' The FileId range is symmetric around zero, from -999999999999 to 999999999999.
                ' This differs from the non-negative range used for the counts.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(objPropInfFileId)


            ' FileName is required and allows up to 200 characters, under TypeRef FILE_PATH.
            Dim objPropInfFileName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfFileName
                .Name = "FileName"
                .ColumnName = "FILE_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "File Name"
                .Description = "File Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 200
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FILE_PATH"
            End With
            objSchema.Add(objPropInfFileName)

            ' CalculatedCount shares the 0 to 9999999999 count range but, unlike the four counts
            ' above, is required and not flagged for advanced search.
            Dim objPropInfCalculatedCount As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfCalculatedCount
                .Name = "CalculatedCount"
                .ColumnName = "CALCULATED_COUNT"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Calculated Count"
                .Description = "Calculated Count"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            objSchema.Add(objPropInfCalculatedCount)


            Dim objPropInfBaseCalculatedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfBaseCalculatedAmount
                .Name = "BaseCalculatedAmount"
                .ColumnName = "BASE_CALCULATED_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Base Calculated Amount"
                .Description = "Base Calculated Amount"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfBaseCalculatedAmount)


            Dim objPropInfActualCalculatedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With objPropInfActualCalculatedAmount
                .Name = "ActualCalculatedAmount"
                .ColumnName = "ACTUAL_CALCULATED_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Actual Calculated Amount"
                .Description = "Actual Calculated Amount"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(objPropInfActualCalculatedAmount)


            ' PostedFlag defaults to False under TypeRef YES_NO. PostedBatchFlag below follows the
            ' same pattern and is also searchable.
            Dim objPropInfPostedFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With objPropInfPostedFlag
                .Name = "PostedFlag"
                .ColumnName = "POSTED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Posted Flag"
                .Description = "Posted Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            objSchema.Add(objPropInfPostedFlag)

            Dim objPropInfAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objPropInfAddedBy)

            ' The audit pair AddedBy/AddedOn is required, while the ChangedBy/ChangedOn pair
            ' further down is not.
            Dim objPropInfAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objPropInfAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' The default date is evaluated when InitializeSchema runs, not when a row is
                ' created. A schema built one day and used the next keeps the first day's date.
                ' Today already has no time part, so .Date does not change the value.
                .DefaultValue = DateTime.Today.Date
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            objSchema.Add(objPropInfAddedOn)

            ' ChangedBy mirrors AddedBy, with 20 characters, uppercase and TypeRef USER_ID, but
            ' omits IsRequired.
            Dim objPropInfChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objPropInfChangedBy)

            ' ChangedOn has no DefaultValue and no IsRequired, unlike AddedOn.
            Dim objPropInfChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objPropInfChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            objSchema.Add(objPropInfChangedOn)

            ' ConcurrencyId is required and defaults to 0, within its symmetric range from
            ' -999999999999 to 999999999999.
            Dim objPropInfConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With objPropInfConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(objPropInfConcurrencyId)


            ' The two donation product properties share TypeRef PRODUCT_CODE and a 24-character
            ' limit. Neither is required.
            Dim objPropInfDonationParentProduct As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfDonationParentProduct
                .Name = "DonationParentProduct"
                .ColumnName = "DONATION_PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Parent Product"
                .Description = "Donation Parent Product"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "PRODUCT_CODE"
            End With
            objSchema.Add(objPropInfDonationParentProduct)

            Dim objPropInfDonationProductCode As StringValuePropertyInfo = New StringValuePropertyInfo()
            With objPropInfDonationProductCode
                .Name = "DonationProductCode"
                .ColumnName = "DONATION_PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Product Code"
                .Description = "Donation Product Code"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "PRODUCT_CODE"
            End With
            objSchema.Add(objPropInfDonationProductCode)

            ' BatchDate is offered for advanced search, while the other date properties in this
            ' schema are not.
            Dim objPropInfBatchDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objPropInfBatchDate
                .Name = "BatchDate"
                .ColumnName = "BATCH_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Batch Date"
                .Description = "Batch Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
                ' This flag puts BatchDate among the six search-enabled properties, together with
                ' the four counts and PostedBatchFlag.
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfBatchDate)

            Dim objPropInfPostDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With objPropInfPostDate
                .Name = "PostDate"
                .ColumnName = "POST_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Post Date"
                .Description = "Post Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            objSchema.Add(objPropInfPostDate)

            ' Holds the Boolean POSTED_BATCH_FLAG column. It defaults to False and is offered for
            ' advanced search.
            Dim objPropInfPostedBatchFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With objPropInfPostedBatchFlag
                .Name = "PostedBatchFlag"
                .ColumnName = "POSTED_BATCH_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Posted Batch"
                .Description = "This property tells whether batch is posted or not."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(objPropInfPostedBatchFlag)


            ' The two donation rate properties are Code properties, not plain strings. Their Type
            ' is AppCode, and they set no length or TypeRef.
            Dim objPropInfDonationRateCode As CodePropertyInfo = New CodePropertyInfo()
            With objPropInfDonationRateCode
                .Name = "DonationRateCode"
                .ColumnName = "DONATION_RATE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Rate Code"
                .Description = "Donation Rate Code"
                .AccessModifier = AccessModifiers.Read
                ' A CodeParameter named Type with value DONATION_RATE is attached to this
                ' property. The rate structure property below does the same with
                ' DONATION_RATE_STRUCTURE.
                .Parameters.Add(New CodeParameter("Type", "DONATION_RATE", False))
            End With
            objSchema.Add(objPropInfDonationRateCode)


            Dim objPropInfDonationRateStructure As CodePropertyInfo = New CodePropertyInfo()
            With objPropInfDonationRateStructure
                .Name = "DonationRateStructure"
                .ColumnName = "DONATION_RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Rate Structure"
                .Description = "Donation Rate Structure"
                .AccessModifier = AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "DONATION_RATE_STRUCTURE", False))
            End With
            objSchema.Add(objPropInfDonationRateStructure)
#End Region

#Region "List Info"

            'LockBox Batch collections
            Dim objPropInfBatchInfo As ListPropertyInfo = New ListPropertyInfo
            ' The list properties set no ColumnName. Each one links a child collection through
            ' Relationship key pairs that match a property in this schema to one in the target.
            With objPropInfBatchInfo
                .Name = "BatchInfo"
                ' Type holds the item interface, while TargetCollectionInterface below holds the
                ' collection interface for the related batches.
                .Type = GetType(CALNENIX.API.AccountingInfo.IARBatch)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Batch Information"
                .Description = "Batch Information"
                .IsValueType = False
                ' Set the relationship information

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARBatches)
                ' MinOccurs 0 and MaxOccurs 1 are set here. BatchInfo, ParameterInfo and
                ' LckHoldingMasterInfo all use this 0/1 pair, and only Details sets MaxOccurs to
                ' 0.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' BatchInfo matches on OrganizationId, OrganizationUnitId and Batch only, without
                ' FileId. Each pair uses the same name on both sides and passes True with the
                ' DisallowSetOnChildIfKeyOnParent flag.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))

                ' Join relationship type. Details is the only list below that uses Related
                ' instead.
                .Relationship.RelationshipType = RelationshipTypeEnum.Join

                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfBatchInfo)

            'LockBox Holding Details collections
            Dim objPropInfDetails As ListPropertyInfo = New ListPropertyInfo
            ' Details links to the holding detail collection on all four key fields.
            With objPropInfDetails
                .Name = "Details"
                .Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "LockBox Holding Details"
                .Description = ""
                .IsValueType = False
                ' Set the relationship information

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails)
                .Relationship.MinOccurs = 0
                ' MaxOccurs is 0 here, unlike the value of 1 used by the other three list
                ' relationships.
                .Relationship.MaxOccurs = 0

                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                ' Adding FileId narrows the match to the same file as well as the same
                ' organization, unit and batch.
                .Relationship.Add(New RelationshipPair("FileId", "FileId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))

                .Relationship.RelationshipType = RelationshipTypeEnum.Related

                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfDetails)

            'LockBox Parameter collections
            Dim objPropInfParameterInfo As ListPropertyInfo = New ListPropertyInfo
            ' ParameterInfo joins on OrganizationId and OrganizationUnitId alone, so neither Batch
            ' nor FileId constrains the match.
            With objPropInfParameterInfo
                .Name = "ParameterInfo"
                .Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxParameter)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Parameter Info"
                .Description = ""
                .IsValueType = False
                ' Set the relationship information

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxParameters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DisallowSetOnChildIfKeyOnParent))

                .Relationship.RelationshipType = RelationshipTypeEnum.Join

                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfParameterInfo)

            'LockBox Holding Master Info collections
            Dim objPropInfLckHoldingMasterInfo As ListPropertyInfo = New ListPropertyInfo
            ' LckHoldingMasterInfo joins to the holding master collection on all four key fields.
            With objPropInfLckHoldingMasterInfo
                .Name = "LckHoldingMasterInfo"
                .Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "LCK Holding Master Info"
                .Description = ""
                .IsValueType = False
                ' Set the relationship information

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' These pairs use the three-argument RelationshipPair form, without the
                ' propagation flag passed by every pair of the other three lists.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                .Relationship.Add(New RelationshipPair("Batch", "Batch", True))
                .Relationship.Add(New RelationshipPair("FileId", "FileId", True))

                .Relationship.RelationshipType = RelationshipTypeEnum.Join

                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfLckHoldingMasterInfo)

#End Region

#Region " Custom Property Info"

            ' The two custom properties are Boolean DataMembers that set no ColumnName, TypeRef or
            ' DefaultValue, unlike the view-backed properties above.
            Dim objPropInfIsCreatePostedReceipt As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With objPropInfIsCreatePostedReceipt
                .Name = "IsCreatePostedReceipt"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "IsCreatePostedReceipt"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfIsCreatePostedReceipt)

            Dim objPropInfIsAllowAddition As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With objPropInfIsAllowAddition
                .Name = "IsAllowAddition"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataMember
                .Caption = "Is Allow Addition"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
            End With
            objSchema.Add(objPropInfIsAllowAddition)

#End Region

#End Region


            ' Registers the finished schema only after every property has been added, so the
            ' Schemas collection never holds a partly built schema from this method.
            Me.Schemas.Add(objSchema)

        End Sub

        ''' <summary>
        ''' Gets the property descriptor for each of the properties
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so it needs no instance. It resolves the concrete item type through App and
            ' reports the item's properties, not the list's.
            Dim objType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView))
            ' Searches for a public static PropertyDescriptors method, including one inherited
            ' from a base type, because of FlattenHierarchy. If several overloads with that name
            ' exist, GetMethod throws AmbiguousMatchException.
            Dim objMethodInfo As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If (objMethodInfo Is Nothing) Then
                ' Fallback when the item type has no such method. It returns the standard
                ' component-model properties of the concrete item type.
                Return ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' Invokes the static method with no target instance and no arguments. The result
                ' is cast to PropertyDescriptorCollection, so a method returning another type
                ' would make CType throw.
                Return CType(objMethodInfo.Invoke(Nothing, Nothing),  _
                             System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
