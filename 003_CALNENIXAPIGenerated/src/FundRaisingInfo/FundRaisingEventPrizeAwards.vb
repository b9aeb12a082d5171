' Holds a typed list of prize award items on top of BusinessObjectCollection and describes how
' they map to the FND_EVENT_PRIZE_AWARD table. InitializeClass records the list and item
' interfaces and resolves their concrete types through App, and InitializeSchema then builds the
' column schema from those settings. Fill narrows the base filter to one award id before loading.
' The Add, AddNew, CreateNew, Item and Remove members forward to the base collection and cast
' results to IFundRaisingEventPrizeAward. The shared PropertyDescriptors defers to the resolved
' item type when it defines its own.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' A collection of Fund Raising Event Prize Award objects
''' </summary>

    <Serializable()> _
    <ListBindable(True), Bindable(True), Description("A collection of Fund Raising Event Prize Award objects")> _
    Public Class FundRaisingEventPrizeAwards
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventPrizeAwards

#Region "Public Methods"

        ''' <summary>
        ''' Create a new instance of the collection
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new instance of the collection
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organisation and organisation unit ids straight to the base collection.
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a new instance of the collection
        ''' </summary>
        ''' <param name="Name">The name of the collection</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Passes the collection name and its owning business object to the base.
            MyBase.New(Name, ParentObject)
        End Sub

''' <summary>
''' Deserialization constructor used for the Serializable attribute; it hands the stored data to the
''' base.
''' </summary>
Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
	MyBase.New(info, context)
            
End Sub

Protected Overrides Sub InitializeClass()

    ' Keeps any name already assigned, so only an empty name receives the default.
    If Me.Name.Length = 0 Then
        Me.Name = "FundRaisingEventPrizeAwards"
    End If

    CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(IFundRaisingEventPrizeAwards)
    ' The concrete list and item types are looked up from their interfaces through App rather than
    ' fixed here, so the item type used may be any class App maps to the interface.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IFundRaisingEventPrizeAward)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
End Sub

''' <summary>
''' Get a Fund Raising Event Prize Award
''' </summary>
Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventPrizeAward

    Get

        ' The bounds check lets an out-of-range index return Nothing instead of throwing; with 5
        ' items, indexes -1 and 5 both give Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
            Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventPrizeAward)
        Else
            Return Nothing
        End If

    End Get

End Property

''' <summary>
''' Fill the collection from the database
''' </summary>
Public Overridable Overloads Sub Fill(ByVal FundRaisingEventPrizeAwardId As Int64)

    ' Clears earlier criteria first, so the load is restricted to this one award id alone.
    Filter.Reset()
    ' The id is passed as text, so 42 becomes the filter value "42".
    Filter.Add("FundRaisingEventPrizeAwardId", CStr(FundRaisingEventPrizeAwardId))
    Fill()

End Sub


        ''' <summary>
        ''' Add a new Fund Raising Event Prize Award to the collection, and return its index
        ''' </summary>
        ''' <param name="Item">A reference to the business object to be added</param>    
        Public Overloads Function Add(ByVal Item As IFundRaisingEventPrizeAward) As Integer

            MyBase.Add(Item)
            ' Reports the last position as the new index; adding to a list of 3 makes Count 4 and
            ' returns 3.
            Add = Me.Count - 1

        End Function


        ''' <summary>
        ''' Add a new Fund Raising Event Prize Award to the collection, and return a reference to it
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingEventPrizeAward

            ' Narrows the base AddNew result to the prize award interface; the cast throws if the
            ' created item does not implement it.
            Return DirectCast(MyBase.AddNew, IFundRaisingEventPrizeAward)

        End Function

''' <summary>
''' Create a new instance of the object
''' </summary>
Public Overloads Function CreateNew() As IFundRaisingEventPrizeAward

    Dim obj As IBusinessObject = BaseCreateNew()
    ' Marks the created object as new so later handling can tell it apart from rows loaded from
    ' the database.
    obj.IsNewObjectFlag = True
    Return DirectCast(obj, IFundRaisingEventPrizeAward)

End Function


        ''' <summary>
        ''' Removes the specified business object from the collection
        ''' </summary>
        ''' <param name="Item">A reference to the business object to Remove</param>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingEventPrizeAward)

            MyBase.Remove(Item)

        End Sub

#End Region

#Region "Protected Methods"

        Protected Overrides Sub InitializeSchema()

            Dim schema As ISchema

            schema = New Schema()
            ' Uses _ListInterface, so InitializeClass must already have set it or this line fails
            ' on Nothing.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Event Prize Award"
            schema.TableName = "FND_EVENT_PRIZE_AWARD"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim pi As LongValuePropertyInfo = New LongValuePropertyInfo
            With pi
                ' This id is the only column given a KeyPosition, making it the single key column;
                ' its value must lie between 0 and 999999999999.
                .Name = "FundRaisingEventPrizeAwardId"
                .ColumnName = "FND_EVENT_PRIZE_AWARD_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Prize Award Id"
                .Description = "Fund Raising Event Prize Award Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "bigint"
            End With
            schema.Add(pi)

            pi = New LongValuePropertyInfo
            With pi
                ' Required, with a MaxValue but no MinValue set, unlike the other id columns.
                .Name = "FundRaisingEventPrizeId"
                .ColumnName = "FND_EVENT_PRIZE_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Prize Id"
                .Description = "Fund Raising Event Prize Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "bigint"
            End With
            schema.Add(pi)

            pi = New LongValuePropertyInfo
            With pi
                ' The only id column not marked IsRequired, so an award may be stored without a
                ' prize option.
                .Name = "FundRaisingEventPrizeOptionId"
                .ColumnName = "FND_EVENT_PRIZE_OPTION_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Prize Option Id"
                .Description = "Fund Raising Event Prize Option Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "bigint"
            End With
            schema.Add(pi)

            pi = New LongValuePropertyInfo
            With pi
                .Name = "FundRaisingEventRegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Registrant Id"
                .Description = "Fund Raising Event Registrant Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "bigint"
            End With
            schema.Add(pi)

            Dim spi As StringValuePropertyInfo = New StringValuePropertyInfo
            With spi
                ' Audit column mapped to AddOper; values are held to 20 characters and upper-cased
                ' under the capitalization rule.
                .Name = "AddedBy"
                .ColumnName = "AddOper"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(spi)

            Dim dpi As DateValuePropertyInfo = New DateValuePropertyInfo
            With dpi
                .Name = "AddedOn"
                .ColumnName = "AddDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is read when this schema is built, so the default is that day's date,
                ' not the date each object is created.
                .DefaultValue = Date.Today.Date()
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(dpi)

            spi = New StringValuePropertyInfo
            With spi
                ' Not required, so an award that was never changed can leave ChangedBy empty.
                .Name = "ChangedBy"
                .ColumnName = "ModOper"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(spi)

            dpi = New DateValuePropertyInfo
            With dpi
                ' Like ChangedBy, optional and with no default, so it stays unset until a change
                ' is recorded.
                .Name = "ChangedOn"
                .ColumnName = "ModDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(dpi)

            pi = New LongValuePropertyInfo
            With pi
                ' Required and defaulting to 0, so a newly created award starts with concurrency
                ' id 0.
                .Name = "ConcurrencyId"
                .ColumnName = "concurrency_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(pi)

            ' Registers the finished schema; every column above must be added before this call to
            ' be part of it.
            Schemas.Add(schema)

        End Sub

#End Region ' Protected Methods

#Region " Shared Methods "

    ''' <summary>
    ''' Get the Property descriptors for all properties
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' See if the Property Descriptors collection exists, is so return it
        Dim APIObjectType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventPrizeAward))
        ' Searches public static members including inherited ones, so a PropertyDescriptors
        ' function declared on a base class of the item type is found too.
        Dim MethodInfo As Reflection.MethodInfo = APIObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public)

        If MethodInfo Is Nothing Then
            ' Fallback when the item type has no such function: all of its properties are returned
            ' through TypeDescriptor, without the Bindable filter or fixed order the item class
            ' applies.
            Return TypeDescriptor.GetProperties(APIObjectType)
        Else
            ' Invokes the static function with no instance and no arguments; for
            ' FundRaisingEventPrizeAward this yields its nine bindable properties in the listed
            ' order.
            Return CType(MethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
