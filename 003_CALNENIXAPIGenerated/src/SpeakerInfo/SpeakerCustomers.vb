' Holds the collection of SpeakerCustomer items and describes how they map to the SPK_CUSTOMER
' table. InitializeClass resolves the list and item classes from their interfaces, and
' InitializeSchema turns each item property into a column mapping plus a lookup relationship to
' the customer. Fill(MasterCustomerId, SubCustomerId) resets the inherited filter, sets the two
' key values, and then runs the base Fill. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection so callers work with ISpeakerCustomer. The shared
' PropertyDescriptors method defers to the item class's own method when one exists.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace SpeakerInfo
 <Serializable(), ListBindable(True), Bindable(True), Description("A collection of SpeakerCustomer objects.")> _
 Public Class SpeakerCustomers
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomers

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

    Protected Overrides Sub InitializeClass()

		' Uses the default name only when Name has length zero, so any non-empty name already set
		' is kept.
		If Me.Name.Length = 0 Then
			Me.Name = "SpeakerCustomers"
		End If

		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SpeakerInfo
		' InitializeSchema reads _ListInterface.FullName as the schema name, so it depends on this
		' assignment.
		Me._ListInterface = GetType(CALNENIX.API.SpeakerInfo.ISpeakerCustomers)
		' Concrete list and item classes come from the Global.App interface mapping rather than
		' being named here, so another mapped implementation can be used in their place.
		Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(CALNENIX.API.SpeakerInfo.ISpeakerCustomer)
		Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

	End Sub

	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SpeakerInfo.ISpeakerCustomer
		Get
			' Out-of-range indexes return Nothing instead of throwing; with 3 items, index 3 or -1
			' gives Nothing. Because And does not short-circuit, both comparisons are always
			' evaluated.
			If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.SpeakerInfo.ISpeakerCustomer)
			Return Nothing
		End Get
	End Property

    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        ' The filter is reset before the two key criteria are added, so each call filters on
        ' exactly this customer and sub ID.
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        ' The integer key is added as text with CStr, so a sub ID of 0 becomes "0".
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))

        ' Calls the parameterless Fill, which uses the filter that was just built.
        Fill()
    End Sub

	Public Shadows Function Add(ByVal Item As CALNENIX.API.SpeakerInfo.ISpeakerCustomer) As Integer
		MyBase.Add(Item)
		' Returns Count - 1 as the new item's index, which is its position when the base Add
		' appends to the end; adding to a list of 2 items returns 2.
		Return Me.Count - 1
	End Function

	Public Shadows Function AddNew() As CALNENIX.API.SpeakerInfo.ISpeakerCustomer
		Return MyBase.AddNew
	End Function
	Public Shadows Function CreateNew() As CALNENIX.API.SpeakerInfo.ISpeakerCustomer
		' Unlike AddNew, this path sets IsNewObjectFlag itself on the object it creates before
		' returning it.
		Dim newObject as IBusinessObject = MyBase.BaseCreateNew
		newObject.IsNewObjectFlag = true
		Return newObject
	End Function

	Public Shadows Sub Remove(ByVal Item As CALNENIX.API.SpeakerInfo.ISpeakerCustomer)
		MyBase.Remove(Item)
	End Sub

	Protected Overrides Sub InitializeSchema()

		' The schema is named after the list interface's full name and targets the SPK_CUSTOMER
		' table directly.
		Dim schema As CALNENIX.API.Core.ISchema = New Schema
		schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Speaker Customer"
        schema.TableName = "SPK_CUSTOMER"
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		With schema
            ' KeyPosition 1 makes this the first part of the composite key. Its length limit comes
            ' from the runtime CustomerIDLength parameter, and values are uppercased and
            ' left-padded with '0' with no prefix.
            Dim MasterCustomerId As New StringValuePropertyInfo
            With MasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Speaker ID"
                .Description = "This value property displays the speaker's customer ID."
                .IsValueType = true
                .KeyPosition = 1
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(MasterCustomerId)
            ' Second part of the composite key, with a lower bound of 0; together with
            ' MasterCustomerId it is the same pair that the Customer relationship matches on.
            Dim SubCustomerId As New IntegerValuePropertyInfo
            With SubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the speaker's subcustomer ID."
                .IsValueType = true
                .KeyPosition = 2
                .MinValue = 0
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            .Add(SubCustomerId)
            ' This flag and the three that follow share the YES_NO type reference and map to
            ' Boolean properties on the item.
            Dim AllowPublishFlag As New BooleanValuePropertyInfo
            With AllowPublishFlag
                .Name = "AllowPublishFlag"
                .ColumnName = "ALLOW_PUBLISH_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow to Publish"
                .Description = "This value property allows for the setting of the Allow To Publish flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            .Add(AllowPublishFlag)
            Dim AllowRecordFlag As New BooleanValuePropertyInfo
            With AllowRecordFlag
                .Name = "AllowRecordFlag"
                .ColumnName = "ALLOW_RECORD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow to Record"
                .Description = "This value property allows for the setting of the Allow To Record flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            .Add(AllowRecordFlag)
            Dim AllowPhotographFlag As New BooleanValuePropertyInfo
            With AllowPhotographFlag
                .Name = "AllowPhotographFlag"
                .ColumnName = "ALLOW_PHOTOGRAPH_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow to Photograph"
                .Description = "This value property allows for the setting of the Allow To Photograph flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            .Add(AllowPhotographFlag)
            Dim AllowInterviewFlag As New BooleanValuePropertyInfo
            With AllowInterviewFlag
                .Name = "AllowInterviewFlag"
                .ColumnName = "ALLOW_INTERVIEW_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow to Interview"
                .Description = "This value property allows for the setting of the Allow To Interview flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            .Add(AllowInterviewFlag)
            ' The honorarium is stored as a string of at most 20 characters, not as a number,
            ' which is why the item property is a String.
            Dim StandardHonorarium As New StringValuePropertyInfo
            With StandardHonorarium
                .Name = "StandardHonorarium"
                .ColumnName = "STD_HONORARIUM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Standard Honorarium"
                .Description = "This value property displays the standard honorarium."
                .IsValueType = true
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            .Add(StandardHonorarium)
            ' The audit user columns ADDOPER and MODOPER are both uppercased and typed by USER_ID.
            Dim AddedBy As New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = true
                .Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            .Add(AddedBy)
            ' AddedOn maps to ADDDATE; the item exposes it read-only, while ChangedOn on MODDATE
            ' has a setter.
            Dim AddedOn As New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            .Add(AddedOn)
            Dim ChangedBy As New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            .Add(ChangedBy)
            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            .Add(ChangedOn)
            ' Concurrency ID is a Long with a lower bound of 0 and maps to CONCURRENCY_ID.
            Dim ConcurrencyId As New LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            .Add(ConcurrencyId)
            ' Customer has no ColumnName because it is a relationship rather than a column: a
            ' reference lookup into ICustomers that requires exactly one match (MinOccurs and
            ' MaxOccurs both 1).
            Dim Customer As New ListPropertyInfo
            With Customer
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 1
                .Relationship.MaxOccurs = 1
                ' Each pair matches an item property to the customer property of the same name,
                ' with InstantiateTargetObject passed as the propagation flag; both key parts must
                ' pair up for the lookup to find the customer.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.InstantiateTargetObject))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.InstantiateTargetObject))
                .Relationship.RelationshipType = RelationshipTypeEnum.ReferenceLookup
                .AccessModifier = AccessModifiers.Read
            End With
            .Add(Customer)
        End With

		' The finished schema is only usable once it is added to Schemas; changes to property
		' names here must also be made in SpeakerCustomer's Getter and Setter calls.
		Schemas.Add(schema)

	End Sub

	''' <summary>
	''' Return the Property Descriptors for the business objects
	''' </summary>
	''' <remarks></remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim boType as Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SpeakerInfo.ISpeakerCustomer))
		' FlattenHierarchy together with Static and Public also finds a public shared
		' PropertyDescriptors declared on a base class, and for SpeakerCustomer it finds the
		' sorted version in that class.
		Dim pi as MethodInfo = boType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
		If pi Is Nothing
			' Without such a method, falls back to every property TypeDescriptor reports, with no
			' Bindable filter and no column ordering.
			Return TypeDescriptor.GetProperties(boType)
		Else
			' Invoke takes Nothing as its target because the method is shared, and Nothing as its
			' argument list because it takes no parameters.
			Return DirectCast(pi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function
 End Class
End Namespace
