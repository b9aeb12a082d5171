' Defines a bindable, serializable list of audit setup records and the record type it holds, both
' mapped to the CUS_AUDIT_SETUP table with a composite key of table name and column name. The
' list's InitializeClass resolves its list and item interfaces to concrete types through
' App.GetAPITypeForInterface, and InitializeSchema builds the column mapping and adds it to
' Schemas. The Fill overload narrows loading by resetting the shared Filter and adding both key
' values before calling the parameterless Fill. Each record property reads and writes through the
' base Getter and Setter under the same name used in the schema, so a property name and its schema
' entry must stay in step. Both classes expose a shared PropertyDescriptors for design-time
' binding, and the list version defers to the item type's version when one is found.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations


Namespace CustomerInfo
''' <summary>A collection of CustomerAuditSetup objects.</summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True),
    System.ComponentModel.Description("A collection of CustomerAuditSetup objects.")>
Public Class CustomerAuditSetupList
	Inherits BusinessObjectCollection
	Implements ICustomerAuditSetupList
	
    #Region " Business Object Setup "

    ' Default Constructor.
    Public Sub New()
        MyBase.New
    End Sub

    ' Special Constructor for Supporting MDI Structure
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
        ' Passes the name and parent straight to the base collection; InitializeClass below keeps
        ' a non-empty name given here.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>Required by Runtime Serialization</summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name already set, for example through the parent
        ' constructor, survives.
        If (Name.Length = 0) Then Name = "CustomerAuditSetupList"
        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        _ListInterface = GetType(ICustomerAuditSetupList)
        ' The concrete list and item types are looked up from their interfaces rather than named
        ' directly, so the types actually used are whatever the application maps to these
        ' interfaces.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ICustomerAuditSetup)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
	
    Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerAuditSetup Implements ICustomerAuditSetupList.Item
	    Get
			' Any index outside 0 to Count - 1, including negative ones, yields Nothing instead of
			' throwing; with 3 items, index 2 returns the last item and index 3 returns Nothing.
			If nIndex >= 0 And nIndex < Me.Items.Count Then Return MyBase.Item(nIndex)
			Return Nothing
	    End Get
    End Property

    #End Region 'Business Object Setup


 		Public Overloads Overridable Sub Fill(TableName As String, ColumnName As String) 
			' Reset discards conditions left from an earlier fill, so a reused list loads only
			' rows matching this table and column pair; the two filter names match the schema
			' property names of the composite key.
			Filter.Reset()
		    Filter.Add("TableName", TableName)
		    Filter.Add("ColumnName", ColumnName)
		    Fill()
		 End Sub

		' Custom property list object interface implementation starts here.
	    Public Shadows Function Add(ByVal Item As ICustomerAuditSetup) As Integer Implements ICustomerAuditSetupList.Add
	        MyBase.Add(Item)
	        ' The returned index is Count - 1 after the add, i.e. the last position; adding to a
	        ' list of 4 items returns 4.
	        Return Count - 1
	    End Function

		Public Shadows Function AddNew() As ICustomerAuditSetup Implements ICustomerAuditSetupList.AddNew
			' Delegates to the base AddNew and returns the result through the item interface.
			Return MyBase.AddNew()
	    End Function
		
		Public Function CreateNew() As ICustomerAuditSetup Implements ICustomerAuditSetupList.CreateNew
			' The object comes from BaseCreateNew and is explicitly flagged as new before being
			' returned through the item interface.
			Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
	    	NewObject.IsNewObjectFlag = True
	    	Return NewObject
	    End Function

	    Public Shadows Sub Remove(ByVal Item As ICustomerAuditSetup) Implements ICustomerAuditSetupList.Remove
	        ' Delegates removal to the base collection.
	        MyBase.Remove(Item)
	    End Sub

	' Custom property list object interface implementation ends here.

	
#Region " Schema "

    Protected Overrides Sub InitializeSchema()
		' The schema is named after the list interface's full name, tying it to the interface
		' rather than to the concrete class.
		Dim sch As ISchema = New Schema()
        With sch
            .Name = _ListInterface.FullName
            .ItemCaption = "Customer Audit Setup"
            .TableName = "CUS_AUDIT_SETUP"
            .DatabaseObjectType = DatabaseObjectTypeEnum.TABLE


			' Define the properties of the object here.  For convenience sake, scalar 
		    ' properties come first, followed by reference properties, and then collections.
		    ' Simple properties must all be enumerated first, before composite properties.
		    ' Composite properties must be be enumerated in order of their level of inheritance.	
			
				Dim TableName As StringValuePropertyInfo =  New StringValuePropertyInfo()
				With TableName
					.Name = "TableName"
					.ColumnName = "TABLE_NAME"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Table Name"
					.Description = "This value property displays the table name."
					.IsValueType = True
					.IsRequired = True
					' TableName is the first part of the composite key and ColumnName the second;
					' together with the required flags, both must be set for a valid record.
					.KeyPosition = 1
					.MaxLength = 30
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "TABLE_VIEW_NAME"
					.IsAvailableforAdvancedSearch = True
				End With
				.Add(TableName)
	
				Dim ColumnName As StringValuePropertyInfo =  New StringValuePropertyInfo()
				With ColumnName
					.Name = "ColumnName"
					.ColumnName = "COLUMN_NAME"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Column Name"
					.Description = "This value property displays the column name."
					.IsValueType = True
					.IsRequired = True
					.KeyPosition = 2
					.MaxLength = 30
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "TABLE_VIEW_NAME"
				End With
				.Add(ColumnName)
	
				Dim AuditThisColumn As StringValuePropertyInfo =  New StringValuePropertyInfo()
				With AuditThisColumn
					.Name = "AuditThisColumn"
					.ColumnName = "AUDIT_THIS_COLUMN"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Audit This Column"
					.Description = "This value property displays the Audit This Column information."
					.IsValueType = True
					' Defaults to "N" and holds a single character, matching the YES_NO type
					' reference.
					.DefaultValue = "N"
					.MaxLength = 1
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "YES_NO"
				End With
				.Add(AuditThisColumn)

				Dim AddedBy As StringValuePropertyInfo =  New StringValuePropertyInfo()
				With AddedBy
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Added by"
					.Description = "This value property displays the name of the person who added the record."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					' Added-by values are required, at most 20 characters, and follow the
					' SERVER_UPPERCASE capitalization rule, unlike ChangedBy, which has no
					' capitalization rule set.
					.Capitalization = CapitalizationRuleEnum.SERVER_UPPERCASE
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "USER_ID"
				End With
				.Add(AddedBy)
	
				Dim AddedOn As DateValuePropertyInfo =  New DateValuePropertyInfo()
				With AddedOn
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					' Both date fields use DateValuePropertyInfo with DateTime type, and neither
					' is marked required.
					.Type = GetType(DateTime)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Added on"
					.Description = "This value property displays the date the record was added."
					.IsValueType = True
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "datetime"
				End With
				.Add(AddedOn)
	
				Dim ChangedBy As StringValuePropertyInfo =  New StringValuePropertyInfo()
				With ChangedBy
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Modified by"
					.Description = "This value property displays the name of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "varchar"
				End With
				.Add(ChangedBy)
	
				Dim ChangedOn As DateValuePropertyInfo =  New DateValuePropertyInfo()
				With ChangedOn
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(DateTime)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Modified on"
					.Description = "This value property displays the date the record was last modified."
					.IsValueType = True
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "datetime"
				End With
				.Add(ChangedOn)
	
				Dim ConcurrencyId As LongValuePropertyInfo =  New LongValuePropertyInfo()
				With ConcurrencyId
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.PRIMITIVE
					.Caption = "Concurrency ID"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					' Stored as a Long because the maximum of 999999999999 exceeds the Integer
					' range of 2147483647; a new record starts at 0 and values below 0 are outside
					' the declared range.
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.PUBLIC
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(ConcurrencyId)
	
		End With
		' The finished schema, with eight properties in the order added, is registered on the
		' list.
		Schemas.Add(sch)
    End Sub

#End Region
	
	''' <summary>Creates a new collection of PropertyDescriptors.</summary>
	''' <remarks>This supports design-time activities.</remarks>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerAuditSetup))
        ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors declared
        ' on a base class of the mapped item type.
        Dim customInitialize As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
		' If the mapped type has no such method, the ordinary TypeDescriptor properties are
		' returned, unsorted and unfiltered.
		If customInitialize Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(t)
		Else
			' Invoked as a static method, so no target is passed; the Object result is converted
			' to a PropertyDescriptorCollection on return.
			Return customInitialize.Invoke(Nothing, Nothing)
		End If
	End Function
End Class
	
''' <summary>Represents a(n) CustomerAuditSetup object.</summary>
<Serializable(), System.ComponentModel.Description("Customer Audit Setup")>
Public Class CustomerAuditSetup
	Inherits BusinessObject
	Implements ICustomerAuditSetup
	
	#Region " Business Object Setup "

    ''' <summary>Default Constructor.</summary>
    Public Sub New()
		MyBase.New()
    End Sub

    ''' <summary>Special Constructor for Deserialization that is also used when creating rows.</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Supplies Nothing as the data row, so the record starts without a backing row.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>Special Constructor for Schema-less operation.</summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
	
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Points back to the list class, linking the record to the collection type that
			' defines its schema.
			Return GetType(CustomerAuditSetupList)
        End Get
    End Property

    #End Region 'Business Object Setup

	
		
	''' <summary>Gets/Sets the value of the Table Name property.</summary>
    Public Overridable Property TableName As String Implements ICustomerAuditSetup.TableName
	    Get
	        ' The string key must match the Name given in InitializeSchema; each property here
	        ' uses the same name as its schema entry.
	        Return Getter("TableName")
	    End Get
	    Set(Value As String)
	        Setter("TableName", Value)
	    End Set
    End Property
	
		
	''' <summary>Gets/Sets the value of the Column Name property.</summary>
    Public Overridable Property ColumnName As String Implements ICustomerAuditSetup.ColumnName
	    Get
	        Return Getter("ColumnName")
	    End Get
	    Set(Value As String)
	        ' Setting ColumnName changes one part of the composite key.
	        Setter("ColumnName", Value)
	    End Set
    End Property
	
		
	''' <summary>Gets/Sets the value of the Audit This Column property.</summary>
    Public Overridable Property AuditThisColumn As String Implements ICustomerAuditSetup.AuditThisColumn
	    Get
	        Return Getter("AuditThisColumn")
	    End Get
	    Set(Value As String)
	        Setter("AuditThisColumn", Value)
	    End Set
    End Property
	
		
	''' <summary>Gets the name of the user who added the record.</summary>
    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerAuditSetup.AddedBy
	    Get
	        ' The four audit fields and ConcurrencyId have getters only, so their values reach the
	        ' record through the base object rather than through these properties.
	        Return Getter("AddedBy")
	    End Get
	End Property
	
		
	''' <summary>Gets the date and time at which the record was added.</summary>
    Public Overridable ReadOnly Property AddedOn As DateTime Implements ICustomerAuditSetup.AddedOn
	    Get
	        ' The stored value is returned as DateTime.
	        Return Getter("AddedOn")
	    End Get
	End Property
	
		
	''' <summary>Gets the name of the user who last modified the record.</summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerAuditSetup.ChangedBy
	    Get
	        Return Getter("ChangedBy")
	    End Get
	End Property
	
		
	''' <summary>Gets the date and time at which the record was last modified.</summary>
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements ICustomerAuditSetup.ChangedOn
	    Get
	        Return Getter("ChangedOn")
	    End Get
	End Property
	
		
	''' <summary>Gets the value of the Concurrency ID property.</summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerAuditSetup.ConcurrencyId
	    Get
	        ' The stored value is returned as Long.
	        Return Getter("ConcurrencyId")
	    End Get
	End Property
	
	''' <summary>Creates a new collection of PropertyDescriptors.</summary>
	''' <remarks>This supports design-time activities.</remarks>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The bound 7 gives eight slots, indexes 0 to 7, one for each property in the schema.
        Dim PropertyNames(7) As String
        Dim Attributes(0) As System.Attribute
        PropertyNames(0) = "TableName"
        PropertyNames(1) = "ColumnName"
        PropertyNames(2) = "AuditThisColumn"
        PropertyNames(3) = "AddedBy"
        PropertyNames(4) = "AddedOn"
        PropertyNames(5) = "ChangedBy"
        PropertyNames(6) = "ChangedOn"
        PropertyNames(7) = "ConcurrencyId"
		' The single attribute restricts the descriptors to properties marked Bindable(True).
		Attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' Descriptors come from App.TypeCache for the mapped concrete type, not for this class
		' directly.
		Dim propCol As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerAuditSetup)), Attributes)
        ' Sort places the named properties in the order listed here, so designers show TableName
        ' first and ConcurrencyId last.
        Return propCol.Sort(PropertyNames)
    End Function

End Class
	
End Namespace
