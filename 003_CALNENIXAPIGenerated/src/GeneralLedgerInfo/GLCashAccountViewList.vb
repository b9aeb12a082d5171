' Holds a typed collection of GL cash account view items on top of BusinessObjectCollection.
' InitializeClass sets the list name and namespace and resolves the list and item types from their
' interfaces through App. InitializeSchema then uses the list interface's name to build a schema
' for the FGL_CASH_ACCOUNT_VW database view, so that the interface must already be set when the
' schema is built. Item, Add, AddNew, CreateNew and Remove only cast around the base members, and
' PropertyDescriptors takes its answer from the item type.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo
''' <summary>
''' Represents a collection of GL Cash Account View objects
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), _
 Description("A collection of GL Cash Account View objects")> _
Public Class GLCashAccountViewList
    Inherits BusinessObjectCollection
    Implements IGLCashAccountViewList

#Region " Properties "

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Constructs a new <see cref="GLCashAccountViewList"/> object
    ''' </summary>
    Public Sub New()
        ' Default parameterless constructor
    End Sub

    ''' <summary>
    ''' Constructs a new <see cref="GLCashAccountViewList"/> object
    ''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		' The org and org-unit IDs are only handed on to the base constructor.
		MyBase.New(OrgId, OrgUnitId)
		
    End Sub

    ''' <summary>
    ''' Constructs a new <see cref="GLCashAccountViewList"/> object
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
		' A name given here survives InitializeClass, which fills in a name only when it is empty.
		MyBase.New(Name, ParentObject)
		
    End Sub

    ''' <summary>
    ''' Constructs a new <see cref="GLCashAccountViewList"/> object
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
        
    End Sub

#End Region

#Region " Methods "

#Region " Framework Overrides "

    ''' <summary>
    ''' Initialize the class reference
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A default name is set only when none was given; for example, a list built with Name
        ' "Cash" keeps "Cash".
        If Me.Name.Length = 0 Then
            Me.Name = "GLCashAccountViewList"
        End If
		
		Me.CALNENIXNamespace = NamespaceEnum.GeneralLedgerInfo
        
		' The interface must be set before the next line, because the concrete type is resolved
		' from it; the item interface and item type follow the same order.
		Me._ListInterface = GetType(IGLCashAccountViewList)
        Me._ListType = App.GetApiTypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IGLCashAccountView)
        Me._ItemType = App.GetApiTypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Contained Object Management "


#Region " Add New Child Object "

    ''' <summary>
    ''' Returns the <see cref="GLCashAccountView"/> object at the specified index.
    ''' </summary>
    ''' <value>The <see cref="IGLCashAccountView"/> object</value>
    Public ReadOnly Property Item(nIndex As Integer) As IGLCashAccountView Implements IGLCashAccountViewList.Item
        Get
			' An index outside 0 to Count-1 returns Nothing instead of throwing; with 3 items,
			' both 3 and -1 give Nothing.
			If (nIndex >= 0 And nIndex < Me.Items.Count) Then
				Return CType(MyBase.Item(nIndex), IGLCashAccountView)
			Else
				Return Nothing
			End If
        End Get
    End Property

    ''' <summary>
    ''' Adds an existing <see cref="GLCashAccountView"/> object to the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="IGLCashAccountView"/> object to add</param>
    Public Function Add(Item As IGLCashAccountView) As Integer Implements IGLCashAccountViewList.Add
        MyBase.Add(Item)
        ' The index returned is Count-1 after the add; with 2 items already present, it returns 2.
        Return Count-1
    End Function

    ''' <summary>
    ''' Returns a new default <see cref="GLCashAccountView"/> object
    ''' </summary>
    ''' <returns>A reference to the newly created <see cref="IGLCashAccountView"/> object.</returns>
    Public Function AddNew() As IGLCashAccountView Implements IGLCashAccountViewList.AddNew
        ' The new object comes from the base AddNew and is only cast to the view interface here.
        Return CType(MyBase.AddNew, IGLCashAccountView)
    End Function

    ''' <summary>
    ''' Returns a new default <see cref="GLCashAccountView"/> object
    ''' </summary>
    ''' <returns>A reference to the newly created <see cref="IGLCashAccountView"/> object.</returns>
    Public Function CreateNew() As IGLCashAccountView Implements IGLCashAccountViewList.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then marks the object as new itself.
        Dim obj As IBusinessObject = BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, IGLCashAccountView)
    End Function

#End Region

#Region " Remove Child Object "

    ''' <summary>
    ''' Removes a <see cref="IGLCashAccountView"/> object from the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="IGLCashAccountView"/> to be removed</param>
    Public Overloads Sub Remove(Item As IGLCashAccountView) Implements IGLCashAccountViewList.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region " Framework Private "

#End Region

#Region " Schema Initialization "

    Protected Overrides Sub InitializeSchema()
        'GLCashAccountViewList - Schema
		Dim s As ISchema = New Schema()
		' This uses _ListInterface, so InitializeClass must have run first; otherwise FullName is
		' read from Nothing and throws NullReferenceException.
		s.Name = Me._ListInterface.FullName

		s.ItemCaption = "GL Cash Account View"
		s.TableName = "FGL_CASH_ACCOUNT_VW"
		' The schema is marked as describing a database view, not a table.
		s.DatabaseObjectType = DatabaseObjectTypeEnum.View
		
		' A new instance is created before each With block, so settings from one property never
		' carry over to the next.
		Dim pi As StringValuePropertyInfo = new StringValuePropertyInfo()
		With pi
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			' The org ID is required, at most 8 characters and uppercase; the org unit ID below
			' uses the same rules and the same TypeRef "ORG".
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ORG"
			
		End With
		s.Add(pi)

		pi = new StringValuePropertyInfo()
		With pi
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ORG"
			
		End With
		s.Add(pi)

		pi = new StringValuePropertyInfo()
		With pi
			.Name = "DebitAccount"
			.ColumnName = "DEBIT_ACCOUNT"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Debit Account"
			.Description = "This value property displays the debit account."
			.IsValueType = True
			.IsRequired = True
			' The debit account is required, allows up to 32 characters and applies no
			' capitalization rule.
			.MaxLength = 32
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ACCOUNT_NO"
			
		End With
		s.Add(pi)

		pi = new StringValuePropertyInfo()
		With pi
			.Name = "DebitAccountDescription"
			.ColumnName = "DEBIT_ACCOUNT_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Debit Account Description"
			.Description = "This value property displays the debit account description."
			.IsValueType = True
			' Descriptive text columns such as this one allow up to 8000 characters with TypeRef
			' "varchar" and are not required.
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
			
		End With
		s.Add(pi)

		Dim bpi As BooleanValuePropertyInfo
		
		bpi = new BooleanValuePropertyInfo()
		With bpi
			.Name = "DefaultFlag"
			.ColumnName = "DEFAULT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Default Flag"
			.Description = "This value property allows for the setting of the Default flag."
			.IsValueType = True
			' DefaultFlag starts as False while DefaultForWebFlag below starts as True, so a new
			' view item is marked for web use but is not the default.
			.DefaultValue = False
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "YES_NO"
			
		End With
		s.Add(bpi)

		bpi = new BooleanValuePropertyInfo()
		With bpi
			.Name = "DefaultForWebFlag"
			.ColumnName = "DEFAULT_FOR_WEB_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Default For Web Flag"
			.Description = "This value property allows for the setting of the Default For Web flag."
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "YES_NO"
			
		End With
		s.Add(bpi)

		pi = new StringValuePropertyInfo()
		With pi
			.Name = "MerchantId"
			.ColumnName = "MERCHANT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Merchant Id"
			.Description = "This value property displays the merchant ID."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
			
		End With
		s.Add(pi)

		pi = new StringValuePropertyInfo()
		With pi
			' Here the debit company number is a plain string, whereas GLCashAccount exposes
			' CompanyNumber as a code.
			.Name = "DebitCompanyNumber"
			.ColumnName = "DEBIT_COMPANY_NUMBER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Debit Company Number"
			.Description = "This value property displays the debit company number."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
			
		End With
		s.Add(pi)

		bpi = new BooleanValuePropertyInfo()
		With bpi
			' ActiveFlag has no matching property in GLCashAccount's descriptor list; it defaults
			' to True and has an empty description.
			.Name = "ActiveFlag"
			.ColumnName = "ACTIVE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Active Flag"
			.Description = ""
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "YES_NO"
			
		End With
		s.Add(bpi)

		Dim cpi As CodePropertyInfo
		
		' The receipt type is the only code property. Its Type is ReceiptTypeList, and it is
		' required.
		cpi = new CodePropertyInfo()
		With cpi
			.Name = "ReceiptTypeCode"
			.ColumnName = "RECEIPT_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(ReceiptTypeList)
			.Caption = "Receipt Type Code"
			.Description = "Receipt Type Code"
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			' These two CodeParameter entries are named after the ORG_ID and ORG_UNIT_ID columns,
			' the same columns as the two required string properties above.
			.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
			.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
		End With
		s.Add(cpi)
		' The schema is added only after all of its properties have been filled in.
		Me.Schemas.Add(s)

    End Sub

#End Region

#Region " Business Methods "

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim tp As System.Type = App.GetAPITypeForInterface(GetType(IGLCashAccountView))
		' The search looks for a public shared PropertyDescriptors on the resolved item type,
		' including inherited ones, because FlattenHierarchy is set.
		Dim mi As Reflection.MethodInfo = tp.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
		
		If mi Is Nothing Then
			' If no such method exists, the descriptors fall back to TypeDescriptor.GetProperties
			' for that type, with no attribute filter or custom order.
			Return TypeDescriptor.GetProperties(tp)
		Else
			' The method is called with no instance and no arguments, as a shared method that
			' takes no parameters.
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

    End Function

#End Region

#End Region

End Class
End Namespace
