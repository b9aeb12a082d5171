' Maps rows of the FND_EVENT_ASSIGNED_PRIZE table to a typed collection and item pair. The
' collection resolves its list and item types from their interfaces in InitializeClass, then
' builds one schema in InitializeSchema that ties each property name to a column with its type,
' range and required rules. The item class reads and writes each value through the base Getter and
' Setter by those same property names, so every name string must match a schema entry. Fill by id
' replaces the filter and loads through the base Fill. Both classes expose PropertyDescriptors for
' data binding, and the collection forwards to the item type's version.
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
<Global.System.SerializableAttribute()> _
<ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
<DescriptionAttribute("A collection of Fund Raising Event Assigned Prize objects")> _
Public Class FundRaisingEventAssignedPrizes
    Inherits BusinessObjectCollection
    Implements IFundRaisingEventAssignedPrizes


#Region "  Class Constructors  "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId,OrgUnitId)     
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "

Protected Overrides Sub InitializeClass()
    ' A name already given through the (Name, ParentObject) constructor is kept; the default name
    ' is used only when none was set.
    If Name.Length = 0 Then
        Name = "FundRaisingEventAssignedPrizes"
    End If
    CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(IFundRaisingEventAssignedPrizes)
    ' The concrete list and item types are looked up from their interfaces through App rather than
    ' fixed here, so item creation and descriptor lookups follow whatever type App maps each
    ' interface to.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IFundRaisingEventAssignedPrize)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
End Sub

#End Region

#Region " Custom Methods "

Public Overloads ReadOnly Property Item(nIndex As Integer) As IFundRaisingEventAssignedPrize Implements IFundRaisingEventAssignedPrizes.Item
    Get
        ' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes 0 to 2
        ' return items, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
            Return CType(MyBase.Item(nIndex), IFundRaisingEventAssignedPrize)
        Else
            Return Nothing
        End If
    End Get
End Property

Public Overridable Overloads Sub Fill(FundRaisingEventAssignedPrizeId As Long) Implements IFundRaisingEventAssignedPrizes.Fill
    ' Clearing the filter first makes the id the only condition, so conditions left from an
    ' earlier fill cannot narrow the result. The id goes in as text, so 42 becomes "42".
    Filter.Reset()
    Filter.Add("FundRaisingEventAssignedPrizeId", CStr(FundRaisingEventAssignedPrizeId))
    Fill()
End Sub

Public Shadows Function Add(Item As IFundRaisingEventAssignedPrize) As Integer Implements IFundRaisingEventAssignedPrizes.Add
    MyBase.Add(Item)
    ' The returned index is the last position, which is the new item's index when the base Add
    ' appends it; adding to a list of 2 items returns 2.
    Return Count - 1
End Function

Public Shadows Function AddNew() As IFundRaisingEventAssignedPrize Implements IFundRaisingEventAssignedPrizes.AddNew
    Return CType(MyBase.AddNew(), IFundRaisingEventAssignedPrize)
End Function

Public Shadows Function CreateNew() As IFundRaisingEventAssignedPrize Implements IFundRaisingEventAssignedPrizes.CreateNew
    ' Unlike AddNew, this path creates the object through BaseCreateNew and then sets
    ' IsNewObjectFlag on the result itself.
    CreateNew = CType(MyBase.BaseCreateNew(), IFundRaisingEventAssignedPrize)
    CreateNew.IsNewObjectFlag = True
End Function

Public Shadows Sub Remove(Item As IFundRaisingEventAssignedPrize) Implements IFundRaisingEventAssignedPrizes.Remove
    MyBase.Remove(Item)
End Sub

#End Region

#Region " Schema "

#Region " Schema Initialization "

Protected Overrides Sub InitializeSchema()

    Dim vPi As IPropertyInfo
    ' The schema is named after the full name of the list interface, and every property added
    ' below describes one column of the table given next.
    Dim s As ISchema = New Core.Schema()
    s.Name = _ListInterface.FullName
    s.ItemCaption = "Fund Raising Event Assigned Prize"
    s.TableName = "FND_EVENT_ASSIGNED_PRIZE"
    s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " FundRaisingEventAssignedPrizeId "

    ' KeyPosition 1 makes this id the schema's only key column. Like the other id columns, it
    ' accepts values from 0 to 999999999999.
    vPi = New LongValuePropertyInfo() With {.Name = "FundRaisingEventAssignedPrizeId", _
            .ColumnName = "FND_EVENT_ASSIGNED_PRIZE_ID", _
            .Type = GetType(Long), _
            .PropertyType = PropertyTypeEnum.DataProperty, _
            .Caption = "Fund Raising Event Assigned Prize Id", _
            .Description = "Fund Raising Event Assigned Prize Id", _
            .IsValueType = True, _
            .IsRequired = True, _
            .KeyPosition = 1, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = AccessModifiers.Public, _
            .TypeRef = "bigint"}
    s.Add(vPi)

#End Region

#Region " FUND_RAISING_EVENT_PRIZE_ID "

    vPi = New LongValuePropertyInfo() With {.Name = "FundRaisingEventPrizeId", _
            .ColumnName = "FND_EVENT_PRIZE_ID", _
            .Type = GetType(Long), _
            .PropertyType = PropertyTypeEnum.DataProperty, _
            .Caption = "Fund Raising Event Prize Id", _
            .Description = "Fund Raising Event Prize Id", _
            .IsValueType = True, _
            .IsRequired = True, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = AccessModifiers.Public, _
            .TypeRef = "bigint"}
    s.Add(vPi)

#End Region

#Region " FUND_RAISING_EVENT_DETAIL_ID "

    ' Of the three id columns, only the detail id is left without IsRequired, so it may be absent.
    vPi = New LongValuePropertyInfo() With {.Name = "FundRaisingEventDetailId", _
            .ColumnName = "FND_EVENT_DETAIL_ID", _
            .Type = GetType(Long), _
            .PropertyType = PropertyTypeEnum.DataProperty, _
            .Caption = "Fund Raising Event Detail Id", _
            .Description = "Fund Raising Event Detail Id", _
            .IsValueType = True, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = AccessModifiers.Public, _
            .TypeRef = "bigint"}
    s.Add(vPi)

#End Region

#Region " AddedBy "

    ' The audit user columns are limited to 20 characters and forced to upper case. On the item,
    ' this property and the other audit fields have getters only.
    vPi = New StringValuePropertyInfo() With {.Name = "AddedBy", _
.ColumnName = "AddOper", _
.Type = GetType(String), _
.PropertyType = PropertyTypeEnum.DataProperty, _
.Caption = "Added By", _
.Description = "Added By", _
.IsValueType = True, _
.IsRequired = True, _
.MaxLength = 20, _
.Capitalization = CapitalizationRuleEnum.All_Upper, _
.AccessModifier = AccessModifiers.Public, _
.TypeRef = "USER_ID"}
    s.Add(vPi)

#End Region

#Region " AddedOn "

    ' The default date is computed when InitializeSchema runs, so it is the date on which the
    ' schema was built, with the time part set to midnight, and not the date on which a row is
    ' saved.
    vPi = New DateValuePropertyInfo() With {.Name = "AddedOn", _
       .ColumnName = "AddDate", _
       .Type = GetType(Date), _
       .PropertyType = PropertyTypeEnum.DataProperty, _
       .Caption = "Added On", _
       .Description = "Added On", _
       .IsValueType = True, _
       .IsRequired = True, _
      .DefaultValue = Date.Today.Date, _
       .AccessModifier = AccessModifiers.Public, _
       .TypeRef = "datetime"}
    s.Add(vPi)

#End Region

#Region " ChangedBy "

    vPi = New StringValuePropertyInfo() With {.Name = "ChangedBy", _
.ColumnName = "ModOper", _
.Type = GetType(String), _
.PropertyType = PropertyTypeEnum.DataProperty, _
.Caption = "Changed By", _
.Description = "Changed By", _
.IsValueType = True, _
.MaxLength = 20, _
.Capitalization = CapitalizationRuleEnum.All_Upper, _
.AccessModifier = AccessModifiers.Public, _
.TypeRef = "USER_ID"}
    s.Add(vPi)

#End Region

#Region " ChangedOn "

    vPi = New DateValuePropertyInfo() With {.Name = "ChangedOn", _
       .ColumnName = "ModDate", _
       .Type = GetType(Date), _
       .PropertyType = PropertyTypeEnum.DataProperty, _
       .Caption = "Changed On", _
       .Description = "Changed On", _
       .IsValueType = True, _
       .AccessModifier = AccessModifiers.Public, _
       .TypeRef = "datetime"}
    s.Add(vPi)

#End Region

#Region " ConcurrencyId "

    ' The concurrency column is required and starts at 0 by default. The item exposes it
    ' read-only.
    vPi = New LongValuePropertyInfo() With {.Name = "ConcurrencyId", _
            .ColumnName = "concurrency_ID", _
            .Type = GetType(Long), _
            .PropertyType = PropertyTypeEnum.DataProperty, _
            .Caption = "Concurrency Id", _
            .Description = "Concurrency Id", _
            .IsValueType = True, _
            .IsRequired = True, _
            .DefaultValue = 0, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = AccessModifiers.Public, _
            .TypeRef = "CONCURRENCY_ID"}
    s.Add(vPi)

#End Region

    ' The schema is registered only after all of its properties have been added.
    Schemas.Add(s)

End Sub

#End Region

    ''' <summary>
    ''' The collection returns the descriptors of its item type. It looks for a public static
    ''' PropertyDescriptors method on that type, including inherited ones because of
    ''' FlattenHierarchy. If one is found, it is invoked with no instance and no arguments. If none
    ''' exists, plain TypeDescriptor properties are returned instead.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim miStatic As Reflection.MethodInfo
        Dim oType As Type

        oType = App.GetAPITypeForInterface(GetType(IFundRaisingEventAssignedPrize))
        miStatic = oType.GetMethod("PropertyDescriptors", _
            Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If miStatic Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        Else
            Return DirectCast(miStatic.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

<Global.System.SerializableAttribute()> _
<ComponentModel.Description("Fund Raising Event Assigned Prize")> _
Public Class FundRaisingEventAssignedPrize
    Inherits BusinessObject
    Implements IFundRaisingEventAssignedPrize

#Region " Class Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(CType(Schema, ISchema))
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Custom Methods "

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Links the item back to its collection class.
            Return GetType(FundRaisingEventAssignedPrizes)
        End Get
    End Property

#End Region

#Region " Custom Properties "

    Public Overridable Overloads Property FundRaisingEventAssignedPrizeId() As Long Implements IFundRaisingEventAssignedPrize.FundRaisingEventAssignedPrizeId
        Get
            Return CLng(Getter("FundRaisingEventAssignedPrizeId"))
        End Get
        Set(value As Long)
            ' The string passed to Setter must equal the schema property Name; a mismatch would
            ' not be caught at compile time.
            Setter("FundRaisingEventAssignedPrizeId", value)
        End Set
    End Property

    Public Overridable Overloads Property FundRaisingEventPrizeId() As Long Implements IFundRaisingEventAssignedPrize.FundRaisingEventPrizeId
        Get
            Return CLng(Getter("FundRaisingEventPrizeId"))
        End Get
        Set(value As Long)
            Setter("FundRaisingEventPrizeId", value)
        End Set
    End Property

    Public Overridable Overloads Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventAssignedPrize.FundRaisingEventDetailId
        Get
            Return CLng(Getter("FundRaisingEventDetailId"))
        End Get
        Set(value As Long)
            Setter("FundRaisingEventDetailId", value)
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so callers cannot assign this audit value through this class.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property AddedBy() As String Implements IFundRaisingEventAssignedPrize.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property AddedOn() As Date Implements IFundRaisingEventAssignedPrize.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements IFundRaisingEventAssignedPrize.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventAssignedPrize.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventAssignedPrize.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' A VB array bound of 7 gives 8 slots, one for each property below, listed in the same
        ' order as the schema.
        Dim arrSort(7) As String
        Dim arrAttributes() As Attribute
        Dim props As PropertyDescriptorCollection

        ReDim arrAttributes(0)
        arrSort(0) = "FundRaisingEventAssignedPrizeId"
        arrSort(1) = "FundRaisingEventPrizeId"
        arrSort(2) = "FundRaisingEventDetailId"
        arrSort(3) = "AddedBy"
        arrSort(4) = "AddedOn"
        arrSort(5) = "ChangedBy"
        arrSort(6) = "ChangedOn"
        arrSort(7) = "ConcurrencyId"
        ' Only properties marked Bindable(True) are returned by the cache lookup on the next line.
        arrAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventAssignedPrize)), arrAttributes)
        ' Sorting by this name list puts the listed properties first, in array order, and any
        ' other bindable properties after them in alphabetical order.
        Return props.Sort(arrSort)
    End Function
#End Region

End Class


End Namespace
