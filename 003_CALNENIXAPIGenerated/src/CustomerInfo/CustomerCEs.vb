' Provides a typed, bindable collection of customer CE records on top of BusinessObjectCollection,
' with a schema that maps each property to a column of the CUS_CE table. InitializeClass sets the
' collection name and namespace, and resolves the concrete list and item types from their
' interfaces through Global.App. InitializeSchema describes each column's type, key position,
' limits and code lookup, then registers the schema. The keyed Fill overload rewrites the shared
' Filter and then runs the parameterless base Fill, so the rows it loads depend on that filter
' state. The typed Add, AddNew, CreateNew, Remove and the indexer wrap base members and cast to
' ICustomerCE, and the shared PropertyDescriptors asks the resolved item type for its descriptors.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace CustomerInfo

#Region "CustomerCEs "

	''' <summary>
	''' A collection of CustomerCE objects.
	''' </summary>
	<Serializable(), ListBindable(True), Bindable(True), Description("A collection of CustomerCE objects.")> _
	Public Class CustomerCEs

		Inherits BusinessObjectCollection
		Implements ICustomerCEs

#Region "Constructors"
		''' <summary>
		''' Builds an empty collection and leaves all setup to the base class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new <see cref="ICustomerCEs">ICustomerCEs</see> object to be contained in the specified organization unit.
		''' </summary>
		''' <param name="OrgId">Represents the organization ID.</param>
		''' <param name="OrgUnitId">Represents the organization unit ID.</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Hands the organization and organization unit IDs to the base class, which scopes the
			' collection to that unit.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Creates a new <see cref="ICustomerCEs">ICustomerCEs</see> object to be contained in a specified parent <see cref="Core.IBusinessObject">IBusinessObject</see> object.
		''' </summary>
		''' <param name="Name">Represents the name of the collection.</param>
		''' <param name="ParentObject">Represents the <see cref="Core.IBusinessObject">IBusinessObject</see> that is to be the parent of the collection.</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			' Hands the name and parent object to the base class. A name given here is kept by
			' InitializeClass, because it only assigns a default name when Name is empty.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Initializes a <see cref="Generated.CustomerInfo.CustomerCEs">CustomerCEs</see> object.
		''' </summary>
		''' <param name="info">A <see cref="SerializationInfo">SerializationInfo</see> object containing the 
		'''		information required to serialize the <see cref="Generated.CustomerInfo.CustomerCEs">CustomerCEs</see> object.</param>
		''' <param name="context">A <see cref="StreamingContext">StreamingContext</see> object 
		'''		containing the source of the serialized stream associated with 
		'''		the <see cref="Generated.CustomerInfo.CustomerCEs">CustomerCEs</see> object.</param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Deserialization constructor needed by the Serializable attribute; the base class
			' restores the state from info.
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Overrides"

		''' <summary>
		''' A name that is already set is kept; only an empty Name becomes "CustomerCEs".
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Name = "CustomerCEs"
			CALNENIXNamespace = NamespaceEnum.CustomerInfo
            ' InitializeSchema uses _ListInterface.FullName as the schema name, so it depends on
            ' this field being set. The concrete types come from Global.App's mapping for each
            ' interface, not from this class.
            _ListInterface = GetType(ICustomerCEs)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerCE)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

		''' <summary>
		''' An index out of range returns Nothing instead of throwing. For example, with three
		''' items, index 3 or -1 gives Nothing, while 0 to 2 return the stored item cast to
		''' ICustomerCE.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCE Implements ICustomerCEs.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), ICustomerCE)
				Else
					Return Nothing
				End If
			End Get
		End Property

#Region "ICustomerCEs "

        ''' <summary>
        ''' Loads the rows that match all five key values, in the same order as the schema's
        ''' KeyPositions 1 to 5.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CEProgram As String, ByVal RelatedEvent As String, ByVal OrganizationId As String) Implements ICustomerCEs.Fill
            ' Clears the shared filter first so that criteria from an earlier Fill do not combine
            ' with this one.
            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
			Filter.Add("SubCustomerId", SubCustomerId)
            Filter.Add("CEProgram", CEProgram)
            Filter.Add("RelatedEvent", RelatedEvent)
            Filter.Add("OrganizationId", OrganizationId)
            ' The parameterless base Fill performs the load using the criteria just placed in
            ' Filter.
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is computed as Count - 1 after the base Add. For example, adding to a
        ''' collection of two items returns 2, which assumes the base Add appends at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As ICustomerCE) As Integer Implements ICustomerCEs.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function


        ''' <summary>
        ''' The base result is converted to ICustomerCE implicitly, which Option Strict Off allows.
        ''' </summary>
        Public Overloads Function AddNew() As ICustomerCE Implements ICustomerCEs.AddNew
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it as new before returning it. The
        ''' conversion from IBusinessObject to ICustomerCE happens implicitly on return.
        ''' </summary>
        Public Overloads Function CreateNew() As ICustomerCE Implements ICustomerCEs.CreateNew
            Dim box As IBusinessObject = MyBase.BaseCreateNew
            box.IsNewObjectFlag = True
            Return box
        End Function

		''' <summary>
		''' Passes the item to the base Remove unchanged.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As ICustomerCE) Implements ICustomerCEs.Remove
			MyBase.Remove(Item)
		End Sub

#End Region

		''' <summary>
		''' Builds one schema and adds a property descriptor for each column. The schema is
		''' registered in Schemas only after every property has been added.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim s As ISchema = New Schema
			Dim p As IPropertyInfo

			With s
				' The schema is named after the full name of the list interface, not after the
				' collection's Name.
				.Name = _ListInterface.FullName
                .ItemCaption = "Customer CE"
                .TableName = "CUS_CE"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
            End With

            'Master Customer ID
            p = New StringValuePropertyInfo()
            With CType(p, StringValuePropertyInfo)
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition sets this property's place in the composite key: MasterCustomerId 1,
                ' SubCustomerId 2, CEProgram 3, RelatedEvent 4, OrganizationId 5.
                .KeyPosition = 1
                ' The maximum length comes from a runtime application parameter rather than a
                ' fixed number, unlike OrganizationId's 8.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Values are uppercased and padded on the left with '0', with no padding prefix.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(p)

            'Sub Customer ID
            p = New IntegerValuePropertyInfo()
            With CType(p, IntegerValuePropertyInfo)
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Defaults to 0 and is limited to the range 0 to 999.
                .DefaultValue = CInt(0)
                .MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(p)

            ' Organization ID
            p = New StringValuePropertyInfo()
            With CType(p, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization name."
                .IsValueType = True
                .IsRequired = True
                ' Declared third but given key position 5; the KeyPosition value, not the order of
                ' s.Add calls, sets the key sequence.
                .KeyPosition = 5
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            s.Add(p)

            ' Date Granted
            p = New DateValuePropertyInfo()
            With CType(p, DateValuePropertyInfo)
                .Name = "DateGranted"
                .ColumnName = "DATE_GRANTED"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Granted"
                .Description = "This value property displays the date granted."
                .IsValueType = True
                ' The grant date is required, but the CE credit amount below is not.
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(p)

            ' CE Credits
            p = New DecimalValuePropertyInfo()
            With CType(p, DecimalValuePropertyInfo)
                .Name = "CECredits"
                .ColumnName = "CE_CREDITS"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "CE Credits"
                .Description = "This value property displays the CE credits."
                .IsValueType = True
                ' Allows negative credits, symmetric bounds of plus or minus 99999999.99.
                .MinValue = -99999999.99
                .MaxValue = 99999999.99
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CE_CREDIT"
            End With
            s.Add(p)

            ' Added By
            p = New StringValuePropertyInfo()
            With CType(p, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy below is not. Both are limited to 20
                ' uppercase characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
			End With
            s.Add(p)

            ' Added On
            p = New DateValuePropertyInfo()
            With CType(p, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            s.Add(p)

            ' Modified By
            p = New StringValuePropertyInfo()
            With CType(p, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            s.Add(p)

            ' Modified On
            p = New DateValuePropertyInfo()
            With CType(p, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
			End With
			s.Add(p)

            ' Concurrency ID
            p = New LongValuePropertyInfo()
            With CType(p, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' Defaults to 0 and is limited to 0 through 999999999999; that upper bound needs
                ' the Long type declared here.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
			End With
            s.Add(p)

            ' CE Program
            p = New CodePropertyInfo()
            With CType(p, CodePropertyInfo)
                .Name = "CEProgram"
                .ColumnName = "CE_PROGRAM"
                .IsValueType = True
                ' Code properties have the type AppCode and the PropertyType Code, unlike the
                ' Value properties above. Their CodeParameters choose the lookup list.
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "CE Program"
                .Description = "This code property displays the CE Program."
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                ' Subsystem "CUS" and Type "CE_PROGRAM" choose the code list for this property.
                ' RelatedEvent and CECode use the same subsystem with their own Type.
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "CE_PROGRAM", False))
            End With
            s.Add(p)

            ' Related Event
            p = New CodePropertyInfo()
            With CType(p, CodePropertyInfo)
                .Name = "RelatedEvent"
                .ColumnName = "RELATED_EVENT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Related Event"
                .Description = "This code property displays the Related Event."
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "RELATED_EVENT", False))
			End With
            s.Add(p)

            ' CE Code
            p = New CodePropertyInfo()
            With CType(p, CodePropertyInfo)
                .Name = "CECode"
                .ColumnName = "CE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                ' CECode is required but has no KeyPosition, so it is not part of the key. Its
                ' caption reads "CE Type".
                .Caption = "CE Type"
                .Description = "This code property displays the CE code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "CE", False))
            End With
            s.Add(p)

            ' Registers the completed schema with the collection.
            Schemas.Add(s)
		End Sub

		''' <summary>
		''' Looks up a public static PropertyDescriptors method on the resolved item type, including
		''' inherited members because of FlattenHierarchy, so the item type can control the order
		''' and filtering of its descriptors.
		''' </summary>
		Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type = Global.App.GetAPITypeForInterface(GetType(ICustomerCE))
			Dim info As System.Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
			' If the item type has no such method, the collection falls back to the standard
			' TypeDescriptor properties of that type.
			If info Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
			Else
				' Calls the static method with no target and no arguments, and casts the result to
				' PropertyDescriptorCollection.
				Return CType(info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function



	End Class

#End Region

End Namespace
