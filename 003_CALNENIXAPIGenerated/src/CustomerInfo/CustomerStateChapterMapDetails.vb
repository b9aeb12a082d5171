' Holds a list of customer state chapter map detail items and defines the table schema used to
' store them. InitializeClass fixes the list and item types by resolving their interfaces through
' App. InitializeSchema then describes each column with its key position and rules, plus two
' relationships, one to chapter maps and one to customers. Fill narrows the list by putting the
' three key fields into the filter and then calling the base Fill. The typed Item, Add, AddNew,
' CreateNew and Remove members cast between the item interface and IBusinessObject around the base
' collection's own members.
Option Compare Binary
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Reflection
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
'''<summary>
''' A collection of Customer State Chapter Map Detail objects
''' </summary>
''' <remarks>
''' Collaboration
''' </remarks>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Customer State Chapter Map Detail objects")> _
Public Class CustomerStateChapterMapDetails
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails

    #Region "Class Constructors"
	Public Sub New()
		MyBase.New
	End Sub
	
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		' Needed because the class is marked Serializable; the stored state goes straight to the
		' matching base constructor.
		MyBase.New(info, context)
	End Sub
	
    #End Region

    ''' <exclude />
    Protected Overrides Sub InitializeClass()
        ' Assigns the default name only when Name is empty, so a name that is already set is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerStateChapterMapDetails"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
        ' The interfaces are fixed here, and the concrete list and item types are looked up from
        ' them through App, so whatever type App maps to each interface is the one used.
        ' InitializeSchema reads _ListInterface, so it depends on this having run first.
        Me._ListInterface = GetType(ICustomerStateChapterMapDetails)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(ICustomerStateChapterMapDetail)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Strongly typed member to return a specific object from the list by its index
    ''' </summary>
    ''' <param name="nIndex"></param>
    ''' <returns></returns>
    ''' <exclude />
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerStateChapterMapDetail Implements ICustomerStateChapterMapDetails.Item
        Get
            ' Out-of-range indexes return Nothing instead of raising: with 3 items, indexes 0 to 2
            ' return an item, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), ICustomerStateChapterMapDetail) Else Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal CountryCode As System.String, ByVal StateCode As System.String, ByVal MappedChapterCode As System.String) Implements ICustomerStateChapterMapDetails.Fill
        ' Reset clears criteria left from an earlier call so they cannot narrow this fill.
        Me.Filter.Reset()
        ' The three values match the schema's key positions (CountryCode 1, StateCode 2,
        ' MappedChapterCode 3), so a fill selects rows by the complete key.
        Me.Filter.Add("StateCode", StateCode)
        Me.Filter.Add("MappedChapterCode", MappedChapterCode)
        Me.Filter.Add("CountryCode", CountryCode)
        ' The parameterless base Fill runs with the filter just built.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Strongly typed member to add a specific object to the list
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <returns>Index of the object added</returns>
    ''' <exclude />
    Public Function Add(ByVal Item As ICustomerStateChapterMapDetail) As Integer Implements ICustomerStateChapterMapDetails.Add
        MyBase.Add(DirectCast(Item, IBusinessObject))
        ' Computes the index as Count - 1 because the new item is taken to be appended last; with
        ' 3 items before the call, the result is 3.
        Return (Me.Count - 1)
    End Function

    ''' <exclude />
    Public Shadows Function AddNew() As ICustomerStateChapterMapDetail Implements ICustomerStateChapterMapDetails.AddNew
        ' Delegates creation to the base AddNew and only casts the result to the item interface.
        Return DirectCast(MyBase.AddNew, ICustomerStateChapterMapDetail)
    End Function

    ''' <exclude />
    Public Function CreateNew() As ICustomerStateChapterMapDetail Implements ICustomerStateChapterMapDetails.CreateNew
        ' Builds the object through BaseCreateNew and marks it as new with IsNewObjectFlag; no Add
        ' call follows here, unlike in the Add member.
        Dim loBusinessObject As IBusinessObject = MyBase.BaseCreateNew
        loBusinessObject.IsNewObjectFlag = True
        Return DirectCast(loBusinessObject, ICustomerStateChapterMapDetail)
    End Function

    ''' <exclude />
    Public Shadows Sub Remove(ByVal Item As ICustomerStateChapterMapDetail)
        ' Casts to IBusinessObject so that the base Remove receives the type it works with.
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <exclude />
    Protected Overrides Sub InitializeSchema()
        Dim loSchema As ISchema = New Schema
        ' The schema name comes from the list interface's full name, so _ListInterface must
        ' already have been set by InitializeClass.
        loSchema.Name = Me._ListInterface.FullName
        loSchema.ItemCaption = "Customer State Chapter Map Detail"
        loSchema.TableName = "CUS_STATE_CHAPTER_MAP_DETAIL"
        loSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim loPropertyInfo1 As New StringValuePropertyInfo
        With loPropertyInfo1
            .Name = "StateCode"
            .ColumnName = "STATE_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "State"
            .Description = "This value property displays the State Code."
            .IsValueType = True
            .IsRequired = True
            ' StateCode is the second key column; together with CountryCode at 1 and
            ' MappedChapterCode at 3, it forms a three-part key.
            .KeyPosition = 2
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "STATE_CODE"
        End With
        loSchema.Add(loPropertyInfo1)

        Dim loPropertyInfo2 As New StringValuePropertyInfo
        With loPropertyInfo2
            .Name = "MappedChapterCode"
            .ColumnName = "MAPPED_CHAPTER_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Mapped Chapter"
            .Description = "This value property displays the Mapped Chapter Code."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "STATE_CODE"
        End With
        loSchema.Add(loPropertyInfo2)

        Dim loPropertyInfo3 As New StringValuePropertyInfo
        With loPropertyInfo3
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Master Customer Id"
            .Description = "This value property displays the customer ID. "
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is not fixed here but taken from a runtime parameter, so it
            ' follows how the application is configured.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Padding is on the left with the character 0; for example, with a configured length
            ' of 8, an id of 123 is described as 00000123.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = CChar("0")
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "CUSTOMER_ID"
        End With
        loSchema.Add(loPropertyInfo3)

        Dim loPropertyInfo4 As New IntegerValuePropertyInfo
        With loPropertyInfo4
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the sub ID. "
            .IsValueType = True
            .IsRequired = True
            ' Sub ids are bounded from 0 to 999, so at most three digits.
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "SUB_SEQUENCE"
        End With
        loSchema.Add(loPropertyInfo4)

        Dim loPropertyInfo5 As New StringValuePropertyInfo
        With loPropertyInfo5
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record. "
            .IsValueType = True
            ' AddedBy and AddedOn are marked required, while ChangedBy and ChangedOn below are
            ' not, so a record that has never been modified can leave those two empty.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "USER_ID"
        End With
        loSchema.Add(loPropertyInfo5)

        Dim loPropertyInfo6 As New DateValuePropertyInfo
        With loPropertyInfo6
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created. "
            .IsValueType = True
            .IsRequired = True
            ' The default is today's date with no time part. It is worked out once, when
            ' InitializeSchema runs, not each time a record is created.
            .DefaultValue = System.DateTime.Today.Date
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "datetime"
        End With
        loSchema.Add(loPropertyInfo6)

        Dim loPropertyInfo7 As New StringValuePropertyInfo
        With loPropertyInfo7
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record. "
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "USER_ID"
        End With
        loSchema.Add(loPropertyInfo7)

        Dim loPropertyInfo8 As New DateValuePropertyInfo
        With loPropertyInfo8
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified. "
            .IsValueType = True
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "datetime"
        End With
        loSchema.Add(loPropertyInfo8)

        Dim loPropertyInfo9 As New LongValuePropertyInfo
        With loPropertyInfo9
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID. "
            .IsValueType = True
            .IsRequired = True
            ' The version counter starts at 0.
            .DefaultValue = 0
            ' The allowed range runs from -999999999999 to 999999999999, so a version of
            ' 1000000000000 falls outside it.
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.IsPublic
            .TypeRef = "CONCURRENCY_ID"
        End With
        loSchema.Add(loPropertyInfo9)

        Dim loPropertyInfo10 As New CodePropertyInfo
        With loPropertyInfo10
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .IsValueType = True
            ' CountryCode is a code property typed to the CountryCode code class rather than to
            ' String, and it leads the key at position 1.
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CountryCode)
            .Caption = "Country"
            .Description = "This code property displays the Country Code."
            .KeyPosition = 1
            .IsRequired = True
            .AccessModifier = AccessModifiers.IsPublic
        End With
        loSchema.Add(loPropertyInfo10)

        Dim loPropertyInfo11 As New ListPropertyInfo
        With loPropertyInfo11
            .Name = "CustomerStateChapterMapInfo"
            .Type = GetType(ICustomerStateChapterMap)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Customer State Chapter Map Info"
            .Description = "This list property displays the Customer State Chapter Map Information."
            .IsValueType = False
            ' Links each detail to at most one state chapter map by matching CountryCode and
            ' StateCode on both sides; MinOccurs 0 allows a detail with no matching map.
            .Relationship.TargetCollectionInterface = GetType(ICustomerStateChapterMaps)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.PrimaryKey))
            .Relationship.Add(New RelationshipPair("StateCode", "StateCode", True, ValuePropogationFlags.PrimaryKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.IsPublic
        End With
        loSchema.Add(loPropertyInfo11)

        Dim loPropertyInfo12 As New ListPropertyInfo
        With loPropertyInfo12
            .Name = "MapCustomerInfo"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Map Customer Info"
            .Description = "This list property displays the Map Customer Information."
            .IsValueType = False
            ' Links each detail to at most one customer through the MasterCustomerId and
            ' SubCustomerId pair; MinOccurs 0 again allows no match.
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PrimaryKey))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PrimaryKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.IsPublic
        End With
        loSchema.Add(loPropertyInfo12)

        ' The schema is registered only after all twelve property entries have been added to it.
        Me.Schemas.Add(loSchema)
    End Sub

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim c As Type
        ' Resolves the concrete type registered for the item interface, so the descriptors
        ' describe the items rather than this list.
        c = App.GetAPITypeForInterface(GetType(ICustomerStateChapterMapDetail))
        ' FlattenHierarchy lets the lookup find a static PropertyDescriptors declared on a base
        ' class as well as one declared on the item type itself.
        Dim method As MethodInfo = c.GetMethod("PropertyDescriptors",
                       BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' Falls back to the plain TypeDescriptor properties of the item type when it offers no
            ' such method, without the filtering or ordering that such a method can apply.
            Return (TypeDescriptor.GetProperties(c))
        End If
        ' The method is static, so it is invoked with no target and no arguments, and its result
        ' is cast to PropertyDescriptorCollection.
        Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
