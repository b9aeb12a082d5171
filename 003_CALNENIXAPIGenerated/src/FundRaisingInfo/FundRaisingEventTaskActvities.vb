' Defines a typed, data-bound collection of fund raising event task activity records stored in
' table FND_EVENT_TASK_ACTVITY. InitializeClass looks up the concrete list and item types from
' their interfaces at run time, and InitializeSchema builds the property-to-column map that it
' registers in Schemas. Fill(id) replaces whatever is in the shared Filter with a single key
' condition and then runs the parameterless Fill. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap base members, casting between IBusinessObject and
' IFundRaisingEventTaskActvity. PropertyDescriptors hands off to the item type's own static method
' when that type has one.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
<Serializable(), Bindable(True), ListBindable(True), Description("A collection of Fund Raising Event Task Actvity objects")> _
Public Class FundRaisingEventTaskActvities
    Inherits BusinessObjectCollection
    Implements IFundRaisingEventTaskActvities

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    'Deserialization constructor.
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Name is only defaulted when empty, so a name passed to the (Name, ParentObject) constructor
    ''' is kept. _ListInterface is set before it is used to look up _ListType, and InitializeSchema
    ''' later reads _ListInterface.FullName, so it depends on this having run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventTaskActvities"
        CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(IFundRaisingEventTaskActvities)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(IFundRaisingEventTaskActvity)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventTaskActvity Implements IFundRaisingEventTaskActvities.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing: with three items, indexes
            ' -1 and 3 both give Nothing, and 0 to 2 give the items.
            If nIndex >= 0 And nIndex < Me.Items.Count() Then
                Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventTaskActvity)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fill the collection with data.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventTaskActivityId As Long)
        ' Reset clears conditions from any earlier Fill, so repeated calls do not stack filters.
        ' The id is passed as text, so 42 becomes "42".
        Me.Filter.Reset()
        Me.Filter.Add("FundRaisingEventTaskActivityId", CStr(FundRaisingEventTaskActivityId))
        Fill()
    End Sub

    ''' <summary>
    ''' The item must also implement IBusinessObject, or DirectCast throws. The returned index is
    ''' Count - 1 taken after the add, which is the new item's position when the base Add appends:
    ''' with two items already present, it returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As IFundRaisingEventTaskActvity) As Int32 Implements IFundRaisingEventTaskActvities.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Function AddNew() As IFundRaisingEventTaskActvity Implements IFundRaisingEventTaskActvities.AddNew
        Return CType(MyBase.AddNew(), IFundRaisingEventTaskActvity)
    End Function
    ''' <summary>
    ''' Unlike AddNew, this method itself sets IsNewObjectFlag on the object from BaseCreateNew
    ''' before casting it to the item interface.
    ''' </summary>
    Public Function CreateNew() As IFundRaisingEventTaskActvity Implements IFundRaisingEventTaskActvities.CreateNew
        Dim retObj As IBusinessObject = MyBase.BaseCreateNew
        retObj.IsNewObjectFlag = True
        Return CType(retObj, IFundRaisingEventTaskActvity)
    End Function

    Public Sub Remove(ByVal Item As IFundRaisingEventTaskActvity) Implements IFundRaisingEventTaskActvities.Remove
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema = New Core.Schema
        ' The schema is named after the list interface's full name, which is why _ListInterface
        ' must already be set.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Fund Raising Event Task Actvity"
        oSchema.TableName = "FND_EVENT_TASK_ACTVITY"
        oSchema.DatabaseObjectType = DataBaseObjectTypeEnum.Table
        Dim oProp As IPropertyInfo = Nothing

        'Add the property definitions for this class.

        oProp = New LongValuePropertyInfo With _
          {.Name = "FundRaisingEventTaskActivityId", _
           .ColumnName = "FND_EVENT_TASK_ACTIVITY_ID", _
           .Type = GetType(Long), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Fund Raising Event Task Activity Id", _
           .Description = "Fund Raising Event Task Activity Id", _
           .IsValueType = True, _
           .IsRequired = True, _
           .KeyPosition = 1, _
           .MinValue = -999999999999, _
           .MaxValue = 999999999999, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "NUMERIC_ID"}
        ' The activity id is the only property given a KeyPosition, and it is limited to plus or
        ' minus 999999999999.
        oSchema.Add(oProp)

        oProp = New LongValuePropertyInfo With _
          {.Name = "FundRaisingEventTaskId", _
           .ColumnName = "FND_EVENT_TASK_ID", _
           .Type = GetType(Long), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Fund Raising Event Task Id", _
           .Description = "Fund Raising Event Task Id", _
           .IsValueType = True, _
           .IsRequired = True, _
           .MinValue = -999999999999, _
           .MaxValue = 999999999999, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "NUMERIC_ID"}
        ' The task id is required but has no KeyPosition, so it is not part of the key.
        oSchema.Add(oProp)

        oProp = New StringValuePropertyInfo With _
          {.Name = "ShortDescription", _
           .ColumnName = "SHORT_DESCRIPTION", _
           .Type = GetType(String), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Short Description", _
           .Description = "Short Description", _
           .IsValueType = True, _
           .IsRequired = True, _
           .MaxLength = 24, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "SHORT_DESCRIPTION"}
        ' The short description is required and capped at 24 characters.
        oSchema.Add(oProp)

        oProp = New DateValuePropertyInfo With _
          {.Name = "ActivityDate", _
           .ColumnName = "ACTIVITY_DATE", _
           .Type = GetType(Date), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Activity Date", _
           .Description = "Activity Date", _
           .IsValueType = True, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "datetime"}
        ' The activity date has no IsRequired and no DefaultValue, so it may be left unset.
        oSchema.Add(oProp)

        oProp = New StringValuePropertyInfo With _
          {.Name = "Comments", _
           .ColumnName = "COMMENTS", _
           .Type = GetType(String), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Comments", _
           .Description = "Comments", _
           .IsValueType = True, _
           .MaxLength = 2000, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "COMMENTS_LONG"}
        ' Comments are optional and may be up to 2000 characters.
        oSchema.Add(oProp)


        'Add the standard properties.
        oProp = New StringValuePropertyInfo With _
          {.Name = "AddedBy", _
           .ColumnName = "ADDOPER", _
           .Type = GetType(String), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Added By", _
           .Description = "Added By", _
           .IsValueType = True, _
           .MaxLength = 20, _
           .Capitalization = CapitalizationRuleEnum.Uppercase, _
           .IsRequired = True, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "USER_ID"}
        ' AddedBy is required and is uppercased by its capitalization rule.
        oSchema.Add(oProp)

        oProp = New DateValuePropertyInfo With _
          {.Name = "AddedOn", _
           .ColumnName = "ADDDATE", _
           .Type = GetType(Date), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Added On", _
           .Description = "Added On", _
           .IsValueType = True, _
           .DefaultValue = Date.Today.Date, _
           .IsRequired = True, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "datetime"}
        ' Date.Today.Date is read when this method runs, so the default is the date on which the
        ' schema was built, not the date a row is later created.
        oSchema.Add(oProp)

        oProp = New StringValuePropertyInfo With _
          {.Name = "ChangedBy", _
           .ColumnName = "MODOPER", _
           .Type = GetType(String), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Changed By", _
           .Description = "Changed By", _
           .IsValueType = True, _
           .MaxLength = 20, _
           .Capitalization = CapitalizationRuleEnum.Uppercase, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "USER_ID"}
        ' Unlike AddedBy, ChangedBy is not required.
        oSchema.Add(oProp)

        oProp = New DateValuePropertyInfo With _
          {.Name = "ChangedOn", _
           .ColumnName = "MODDATE", _
           .Type = GetType(Date), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Changed On", _
           .Description = "Changed On", _
           .IsValueType = True, _
           .AccessModifier = AccessModifiers.PublicReadWrite, _
           .TypeRef = "datetime"}
        oSchema.Add(oProp)

        oProp = New LongValuePropertyInfo With _
          {.Name = "ConcurrencyId", _
           .ColumnName = "CONCURRENCY_ID", _
           .Type = GetType(Long), _
           .PropertyType = PropertyTypeEnum.DataProperty, _
           .Caption = "Concurrency Id", _
           .Description = "Concurrency Id", _
           .TypeRef = "CONCURRENCY_ID", _
           .IsValueType = True, _
           .DefaultValue = 0, _
           .MinValue = -999999999999, _
           .MaxValue = 999999999999, _
           .IsRequired = True, _
           .AccessModifier = AccessModifiers.PublicReadWrite}
        ' The concurrency id defaults to 0 and is required.
        oSchema.Add(oProp)

        oProp = New CodePropertyInfo With _
          {.Name = "ActivityTypeCode", _
           .ColumnName = "ACTIVITY_TYPE_CODE", _
           .IsValueType = True, _
           .PropertyType = PropertyTypeEnum.CodeProperty, _
           .Type = GetType(AppCode), _
           .Caption = "Activity Type", _
           .Description = "Activity Type", _
           .AccessModifier = AccessModifiers.PublicReadWrite}
        ' The cast reaches CodePropertyInfo.Parameters through the IPropertyInfo variable,
        ' attaching the Type parameter "ACTIVITY_TYPE" to this code property.
        DirectCast(oProp, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "ACTIVITY_TYPE", False))
        oSchema.Add(oProp)

        ' Every property above is added to this one schema, and it is registered only after the
        ' whole list is built.
        Schemas.Add(oSchema)
    End Sub
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type
        t = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventTaskActvity))
        ' FlattenHierarchy lets a public static PropertyDescriptors inherited by the resolved item
        ' type be found as well.
        Dim info As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the descriptors come from
        ' TypeDescriptor.GetProperties, unfiltered and in that call's default order.
        If info Is Nothing Then Return TypeDescriptor.GetProperties(t)
        ' The method is static and takes no parameters, so it is invoked with no target and no
        ' arguments. When the resolved type is FundRaisingEventTaskActvity, this returns that
        ' class's sorted, bindable list.
        Return CType(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
