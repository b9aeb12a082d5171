Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Reflection

Namespace CustomerInfo

	<Serializable()>
	<System.ComponentModel.Description("A collection of Customer Salutation objects")>
	<System.ComponentModel.ListBindable(True)>
	<System.ComponentModel.Bindable(True)>
	Public Class CustomerSalutations
		Inherits BusinessObjectCollection
		Implements ICustomerSalutations

		''' <summary>
		''' The constructor for the collection.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' The constructor for the collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' The constructor for the collection.
		''' </summary>
		''' <param name="Name">Name of the Collection</param>
		''' <param name="ParentObject">The object that is the parent of this child collection object.</param>
		''' <remarks>Constructor used by Parents that expose Child Collections</remarks>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Initialize the collection, set the type of item it can contain.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Allows the collection objects to initialize the type of items that it will hold.
		''' This will set basic security, validation, etc..
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Only an empty name gets the default, so a name already given is kept. Name must not
			' be Nothing, or reading Length throws NullReferenceException.
			If Name.Length = 0 Then Name = "CustomerSalutations"
			CALNENIXNamespace = NamespaceEnum.CustomerInfo
			' InitializeSchema reads _ListInterface.FullName for the schema name, so it depends on
			' this assignment.
			_ListInterface = GetType(ICustomerSalutations)
			' The concrete list and item types come from the interface mapping in App, not from
			' the class names in this file.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(ICustomerSalutation)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		''' <summary>
		''' Collection Indexer.  Returns a CustomerSalutation Object if one exists for the specified index.
		''' </summary>
		''' <param name="nIndex">Index of the Collection Item.</param>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Int32) As ICustomerSalutation Implements ICustomerSalutations.Item
			Get
				' An index outside 0 to Count - 1 returns Nothing instead of throwing. With 3
				' items, indexes -1 and 3 both give Nothing.
				If (nIndex >= 0 And nIndex < Items.Count) Then Return CType(MyBase.Item(nIndex), ICustomerSalutation)
				Return Nothing
			End Get
		End Property

        ''' <summary>
        ''' Fill the object based on the incoming parameters.
        ''' </summary>
        ''' <param name="MasterCustomerId">The master customer ID of the customer.</param>
        ''' <param name="SubCustomerId">The sub customer ID of the customer.</param>
        ''' <param name="SalutationTypeCode">The salutation type code.</param>
		Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal SalutationTypeCode As String) Implements ICustomerSalutations.Fill
			' Filter is held by the collection, so it is reset first; otherwise criteria from an
			' earlier Fill would be added to these.
			Filter.Reset()
			Filter.Add("MasterCustomerId", MasterCustomerId)
			Filter.Add("SubCustomerId", SubCustomerId)
			Filter.Add("SalutationTypeCode", SalutationTypeCode)
			Fill()
		End Sub

		''' <summary>
		''' Add a Customer Salutation Object to the Collection.
		''' </summary>
		''' <param name="Item">Customer Salutation Object</param>
		''' <returns>The index of the added object.</returns>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSalutation) As Int32 Implements ICustomerSalutations.Add
			MyBase.Add(CType(Item, IBusinessObject))
			' Returns the last position after the add: a collection that held 4 items before
			' returns 4.
			Return Count - 1
		End Function

		''' <summary>
		''' Add and return a new Customer Salutation Object to the Collection.
		''' </summary>
		''' <returns>New CustomerSalutation Object.</returns>
		Public Shadows Function AddNew() As ICustomerSalutation Implements ICustomerSalutations.AddNew
			Return CType(MyBase.AddNew(), ICustomerSalutation)
		End Function

		''' <summary>
		''' This method will create a new Customer Salutation item and return it to the calling process, but will not add the item to the collection.
		''' This method is useful if you want to perform batch operations such as multiple interface section. This gets us around having to create
		''' a new collection of Customer Salutations and filling it with every new Customer Salutations that is created in the UI.
		''' </summary>
		''' <returns>A new Customer Salutation item object</returns>
		Public Shadows Function CreateNew() As ICustomerSalutation Implements ICustomerSalutations.CreateNew
			' The item is created but not added, so Count is unchanged. The new-object flag is set
			' here so the item counts as new even though it never enters this collection.
			Dim NewCustomerSalutations As IBusinessObject = BaseCreateNew()
			NewCustomerSalutations.IsNewObjectFlag = True
			Return CType(NewCustomerSalutations, ICustomerSalutation)
		End Function

		''' <summary>
		''' Remove a specific Customer Salutation in the Collection.
		''' </summary>
		''' <param name="Item">Customer Salutation to remove</param>
		Public Shadows Sub Remove(ByVal Item As ICustomerSalutation) Implements ICustomerSalutations.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' This method initializes the schema object of the collection.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
		    Dim BaseSchema As ISchema = New Schema
		    BaseSchema.Name = _ListInterface.FullName
		    BaseSchema.ItemCaption = "Customer Salutation"
		    BaseSchema.TableName = "CUS_SALUTATION"
		    BaseSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim MasterCustomerIdPropertyInfo As New StringValuePropertyInfo()
		    With MasterCustomerIdPropertyInfo
			    .Name = "MasterCustomerId"
			    .ColumnName = "MASTER_CUSTOMER_ID"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Master Customer Id"
			    .Description = "This value property displays the master customer ID of the customer you are creating a salutation for."
			    .IsValueType = True
			    .IsRequired = True
			    ' KeyPosition 1 to 3 on MasterCustomerId, SubCustomerId and SalutationTypeCode
			    ' makes these three the key. Fill filters on exactly these three.
			    .KeyPosition = 1
			    ' The maximum length comes from a runtime parameter rather than a fixed number.
			    ' Values are uppercased and padded on the left with "0"; padded to a length of 10,
			    ' "a12" becomes "0000000A12".
			    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			    .Capitalization = CapitalizationRuleEnum.Uppercase
			    .PaddingDirection = StringPaddingDirectionEnum.Left
			    .PaddingCharacter = "0"c
			    .PaddingPrefix = ""
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "CUSTOMER_ID"
		    End With
		    BaseSchema.Add(MasterCustomerIdPropertyInfo)

            Dim SubCustomerIdPropertyInfo As New IntegerValuePropertyInfo()
		    With SubCustomerIdPropertyInfo
			    .Name = "SubCustomerId"
			    .ColumnName = "SUB_CUSTOMER_ID"
			    .Type = GetType(Int32)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Sub Customer Id"
			    .Description = "This value property displays the sub customer ID of the customer you are creating a salutation for."
			    .IsValueType = True
			    .IsRequired = True
			    .KeyPosition = 2
			    ' Negative sub customer IDs are allowed; the range is -999 to 999.
			    .MinValue = -999
			    .MaxValue = 999
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "SUB_SEQUENCE"
		    End With
		    BaseSchema.Add(SubCustomerIdPropertyInfo)

            Dim SalutationPropertyInfo As New StringValuePropertyInfo()
		    With SalutationPropertyInfo
			    .Name = "Salutation"
			    .ColumnName = "SALUTATION"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Salutation"
			    .Description = "This value property displays the salutation type."
			    .IsValueType = True
			    .IsRequired = True
			    .MaxLength = 80
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "FULL_NAME"
		    End With
		    BaseSchema.Add(SalutationPropertyInfo)

            Dim DefaultFlagPropertyInfo As New BooleanValuePropertyInfo()
		    With DefaultFlagPropertyInfo
			    .Name = "DefaultFlag"
			    .ColumnName = "DEFAULT_FLAG"
			    .Type = GetType(Boolean)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Default"
			    .Description = "This value property displays whether this is the default salutation for the customer."
			    .IsValueType = True
			    .DefaultValue = False
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "YES_NO"
		    End With
		    BaseSchema.Add(DefaultFlagPropertyInfo)

            Dim AddedByPropertyInfo As New StringValuePropertyInfo()
		    With AddedByPropertyInfo
			    .Name = "AddedBy"
			    .ColumnName = "ADDOPER"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Added By"
			    .Description = "This value property displays the name of the person who created the record."
			    .IsValueType = True
			    .IsRequired = True
			    .MaxLength = 20
			    .Capitalization = CapitalizationRuleEnum.Uppercase
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "USER_ID"
		    End With
		    BaseSchema.Add(AddedByPropertyInfo)

            Dim AddedOnPropertyInfo As New DateValuePropertyInfo()
		    With AddedOnPropertyInfo
			    .Name = "AddedOn"
			    .ColumnName = "ADDDATE"
			    .Type = GetType(Date)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Added On"
			    .Description = "This value property displays the date the record was created."
			    .IsValueType = True
			    .IsRequired = True
			    ' Date.Today is evaluated once, when InitializeSchema runs, so the default is the
			    ' date at that moment, not the date a later row is added. The .Date call on Today
			    ' changes nothing.
			    .DefaultValue = Date.Today.Date
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "datetime"
		    End With
		    BaseSchema.Add(AddedOnPropertyInfo)

            Dim ChangedByPropertyInfo As New StringValuePropertyInfo()
		    With ChangedByPropertyInfo
			    .Name = "ChangedBy"
			    .ColumnName = "MODOPER"
			    .Type = GetType(String)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Changed By"
			    .Description = "This value property displays the name of the person who last modified the record."
			    .IsValueType = True
			    ' ChangedBy and ChangedOn are not required, unlike AddedBy and AddedOn.
			    .MaxLength = 20
			    .Capitalization = CapitalizationRuleEnum.Uppercase
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "USER_ID"
		    End With
		    BaseSchema.Add(ChangedByPropertyInfo)

            Dim ChangedOnPropertyInfo As New DateValuePropertyInfo()
		    With ChangedOnPropertyInfo
			    .Name = "ChangedOn"
			    .ColumnName = "MODDATE"
			    .Type = GetType(Date)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Changed On"
			    .Description = "This value property displays the date the record was last modified."
			    .IsValueType = True
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "datetime"
		    End With
		    BaseSchema.Add(ChangedOnPropertyInfo)

            Dim ConcurrencyIdPropertyInfo As New LongValuePropertyInfo()
		    With ConcurrencyIdPropertyInfo
			    .Name = "ConcurrencyId"
			    .ColumnName = "CONCURRENCY_ID"
			    .Type = GetType(Int64)
			    .PropertyType = PropertyTypeEnum.DataProperty
			    .Caption = "Concurrency Id"
			    .Description = "This value property displays the concurrency ID."
			    .IsValueType = True
			    .IsRequired = True
			    ' Starts at 0. The bounds of plus or minus 999,999,999,999 (12 digits) are far
			    ' narrower than the Int64 range.
			    .DefaultValue = 0
			    .MinValue = -999999999999
			    .MaxValue = 999999999999
			    .AccessModifier = AccessModifiers.Global
			    .TypeRef = "CONCURRENCY_ID"
		    End With
		    BaseSchema.Add(ConcurrencyIdPropertyInfo)

            Dim SalutationTypeCodePropertyInfo As New CodePropertyInfo()
		    With SalutationTypeCodePropertyInfo
			    .Name = "SalutationTypeCode"
			    .ColumnName = "SALUTATION_TYPE_CODE"
			    .IsValueType = True
			    .PropertyType = PropertyTypeEnum.CodeProperty
			    .Type = GetType(AppCode)
			    .Caption = "Salutation Type"
			    .Description = "This code property displays the salutation type code."
			    .KeyPosition = 3
			    .IsRequired = True
			    ' The type code is the third key column, so it can be given on insert but is
			    ' read-only on update.
			    .IsReadOnly.OnUpdate = True
			    .AccessModifier = AccessModifiers.Global
			    ' These two parameters select the code list that valid salutation type codes come
			    ' from.
			    .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			    .Parameters.Add(New CodeParameter("Type", "CUS_SALUTATION", False))
		    End With
		    BaseSchema.Add(SalutationTypeCodePropertyInfo)

		    ' The schema is registered only after all of its properties have been added.
		    Schemas.Add(BaseSchema)
		End Sub

        ''' <summary>
        ''' This method generates a list of Property Descriptors to be used when binding this object to data-bound UI components.
        ''' </summary>
        ''' <returns>A PropertyDescriptorCollection that contains the property descriptor details.</returns>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ObjectType As Type = App.GetAPITypeForInterface(GetType(ICustomerSalutation))
            ' GetMethod looks for a public Shared PropertyDescriptors on the item type.
            ' FlattenHierarchy lets it also find one inherited from a base class. It throws
            ' AmbiguousMatchException if more than one overload matches the name.
            Dim MethodInfo As MethodInfo = ObjectType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' With no such method, the fallback is TypeDescriptor.GetProperties, which returns
            ' every property with no Bindable filter and no set order.
            If MethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
            Else
                ' Passing Nothing for both target and arguments works only for a Shared method
                ' with no parameters. A method with parameters makes Invoke throw
                ' TargetParameterCountException.
                Return CType(MethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
		End Function

	End Class

End Namespace
